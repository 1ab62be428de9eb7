''' <summary>
''' Runs a dialog that rescales one of the instrument's user gas tables (UGT) against its primary
''' table (PGT). Every exchange with the device is a text command passed to SendComandToTxQueue.
''' Load and UpdateParameters queue reads of the current table header. btnRescale_Click and
''' GetPGTLinTable queue two timed batches of primary-table reads, and on Timer1's second tick, if
''' PGT_Loaded is already true, PGT_PFS/PGT_CFValue are interpolated into the 11-point
''' MgtPFS/MgtCFValue table and plotted; no method here fills those PGT arrays or sets PGT_Loaded
''' true. btnUpload_Click then starts Timer2, which writes header fields and both table columns one
''' step per tick and finally closes the form. KF, KF_STDdensity, KF_Name and the cmbFluid items
''' share one order, so cmbFluid.SelectedIndex indexes all of them, and slot 26 holds the
''' user-defined gas.
''' </summary>
Public Class UGTReconfiguration
    ''' <summary>
    ''' Set true at the end of Load, once the grid labels exist and have been cleared. Set false on
    ''' Cancel, at the end of the upload and on every close.
    ''' </summary>
    Friend ReadyToReadEE As Boolean = False
    ''' <summary>
    ''' Guards the one-time creation of the grid labels in Load, so that reopening the same form
    ''' instance does not add a second set of controls to TableLayoutPanel1.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False
    ''' <summary>
    ''' Set true by UpdateParameters before it queues its header reads; no method in this class
    ''' clears it.
    ''' </summary>
    Friend EELoadActive As Boolean = False
    ''' <summary>
    ''' Value column (column 1) of TableLayoutPanel1; Load creates only slots 0 to 7, one per grid
    ''' row.
    ''' </summary>
    Friend labels(10) As Label
    ''' <summary>
    ''' Description column (column 0) of the grid, rows 0 to 7.
    ''' </summary>
    Dim lblDescr(10) As Label
    Friend txtBoxes(10) As TextBox
    ''' <summary>
    ''' Unit column (column 2) of the grid; rows 0 and 5 to 7 have no unit text.
    ''' </summary>
    Friend Ulabels(10) As Label
    Friend StateCounter As Integer = 0
    Dim EEAddress As Integer

    ''' <summary>
    ''' Reset in Load and incremented by txtRescaledBy_KeyPress for each space typed;
    ''' btnRescale_Click does its own space count instead of reading this.
    ''' </summary>
    Dim SpaseCharCounter As Integer = 0
    ''' <summary>
    ''' Index of the last fluid committed in cmbFluid. Load sets it to -1, so the user's first
    ''' choice always differs and is processed. Timer1 and GetMGTCounts use it to pick the K-factor,
    ''' and btnApply_Click writes into this slot.
    ''' </summary>
    Friend FluidIndexHold As Integer = 0
    Friend FluidIndex As Integer = 0
    ''' <summary>
    ''' Written to address 311 during upload only when its value lies strictly between 0 and 50;
    ''' otherwise that write is skipped.
    ''' </summary>
    Friend SC_Temp_PGT As String
    ''' <summary>
    ''' Primary table flow fractions, indices 0 to 15, expected to fall as the index rises. The
    ''' interpolation searches downward from index 15 for the first entry at or above the target
    ''' fraction.
    ''' </summary>
    Friend PGT_PFS(17) As String
    ''' <summary>
    ''' Primary table counts paired with PGT_PFS by index; PGT_CFValue(0) also sets the chart's
    ''' Y-axis maximum.
    ''' </summary>
    Friend PGT_CFValue(17) As String
    ''' <summary>
    ''' New table fractions: "1.000000" at index 0, then 1.0 - 0.1*m for m = 1 to 10, giving 0.9
    ''' down to 0.
    ''' </summary>
    Friend MgtPFS(17) As String
    ''' <summary>
    ''' New table counts paired with MgtPFS: index 0 holds the full-scale counts, 1 to 9 come from
    ''' GetMGTCounts, and index 10 is fixed at "0".
    ''' </summary>
    Friend MgtCFValue(17) As String
    ''' <summary>
    ''' Address cursor shared by two sequences. GetPGTLinTable leaves it at 69 for Timer1's second
    ''' read batch, and btnUpload_Click resets it to 333 for Timer2's writes.
    ''' </summary>
    Friend EEMemInd As Integer
    ''' <summary>
    ''' Marks that Timer1 has queued its second read batch. False makes the next Timer1 tick queue
    ''' that batch; true makes it compute the new table. When true, btnCancel_Click asks for
    ''' confirmation.
    ''' </summary>
    Friend PGT_Stage2 As Boolean = False
    Friend PGT_Loaded As Boolean = False
    Friend PGTLoadActive As Boolean = False
    ''' <summary>
    ''' Step number of Timer2's upload sequence, 0 to 9; each tick performs one step and advances
    ''' it.
    ''' </summary>
    Friend intEE_Upload As Integer = 0
    ''' <summary>
    ''' Index into MgtCFValue/MgtPFS during upload steps 8 and 9; it is reset to 0 between the two
    ''' columns.
    ''' </summary>
    Private Arr_Ind As Integer = 0
    ''' <summary>
    ''' Set true when an upload starts; only Load resets it to false.
    ''' </summary>
    Friend MGT_SAVE_INPROCESS As Boolean = False
    Friend N2MaxFlow As Double = 0.0125
    ''' <summary>
    ''' Nominal full scale times the fluid's K-factor. For example, nominal 10 with KF 0.5 gives 5.
    ''' </summary>
    Friend ActualFluidMaxFlow As Double
    ''' <summary>
    ''' A quarter of the maximum. With nominal 10 and KF 0.5 the minimum is 1.25, so txtFSRange is
    ''' limited to 1.25 to 5.
    ''' </summary>
    Friend ActualFluidMinFlow As Double
    ''' <summary>
    ''' Target full-scale flow for the new table, taken from txtFSRange when Rescale is confirmed,
    ''' or set directly when a fluid change clamps the text.
    ''' </summary>
    Friend ActualFluid_FS_Flow As Double
    Friend ModFSIndex As Integer = 0
    Friend FluidSTDdensityArray() As Double = {1.16375, 1.203783, 1.328537, 1.659042, 0.166277, _
                  1.828484, 1.0, 1.0, 1.0, 1.0, _
                  1.0}
    ''' <summary>
    ''' Three-level table of 7 blocks, each with 6 rows of 16 values; no method in this class reads
    ''' it.
    ''' </summary>
    Friend OOB17Kfactors(,,) As Double = { _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968}, _
         {0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949}, _
         {1.4044, 1.4066, 1.4102, 1.4152, 1.4216, 1.4294, 1.4338, 1.4386, 1.4437, 1.4492, 1.455, 1.4612, 1.4677, 1.4746, 1.4818, 1.4894}, _
         {1.285, 1.275, 1.263, 1.249, 1.233, 1.215, 1.2053, 1.195, 1.1843, 1.173, 1.1613, 1.149, 1.1363, 1.123, 1.1093, 1.095}, _
         {0.7794, 0.7669, 0.7612, 0.7625, 0.7706, 0.7857, 0.7958, 0.8076, 0.8212, 0.8365, 0.8535, 0.8722, 0.8927, 0.9149, 0.9388, 0.9644}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889}, _
         {0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986}, _
         {1.3948, 1.3943, 1.3954, 1.3981, 1.4024, 1.4083, 1.4119, 1.4158, 1.4202, 1.4249, 1.4301, 1.4356, 1.4416, 1.4479, 1.4547, 1.4618}, _
         {1.4278, 1.4221, 1.4157, 1.4124, 1.4069, 1.3992, 1.3956, 1.3892, 1.3836, 1.3788, 1.3735, 1.3646, 1.3552, 1.3453, 1.3346, 1.2998}, _
         {0.7487, 0.7414, 0.7395, 0.743, 0.7519, 0.7662, 0.7754, 0.7859, 0.7978, 0.811, 0.8256, 0.8415, 0.8588, 0.8774, 0.8974, 0.9187}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898}, _
         {1.4041, 1.3961, 1.3901, 1.3861, 1.3841, 1.3841, 1.3849, 1.3861, 1.3879, 1.3901, 1.3929, 1.3961, 1.3999, 1.4041, 1.4089, 1.4141}, _
         {1.4149, 1.4325, 1.4471, 1.4589, 1.4677, 1.4737, 1.4755, 1.4767, 1.4771, 1.4769, 1.4758, 1.4741, 1.4716, 1.4685, 1.4645, 1.4599}, _
         {0.7423, 0.7407, 0.7391, 0.7429, 0.7468, 0.7516, 0.7587, 0.7673, 0.7773, 0.7887, 0.8016, 0.8159, 0.8317, 0.8489, 0.8675, 0.8876}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969}, _
         {0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946}, _
         {1.4097, 1.4042, 1.4007, 1.3992, 1.3997, 1.4022, 1.4042, 1.4067, 1.4097, 1.4132, 1.4172, 1.4217, 1.4267, 1.4322, 1.4382, 1.4447}, _
         {1.4134, 1.4203, 1.425, 1.4274, 1.4276, 1.4257, 1.4238, 1.4214, 1.4185, 1.415, 1.411, 1.4064, 1.4012, 1.3955, 1.3892, 1.3824}, _
         {0.7459, 0.7454, 0.7462, 0.7509, 0.7582, 0.7693, 0.7765, 0.785, 0.7942, 0.8048, 0.8182, 0.8335, 0.8515, 0.8733, 0.8993, 0.9288}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956}, _
         {0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944}, _
         {1.4009, 1.3882, 1.3771, 1.3676, 1.3597, 1.3534, 1.3509, 1.3487, 1.347, 1.3456, 1.3447, 1.3441, 1.344, 1.3442, 1.3449, 1.3459}, _
         {1.4158, 1.4202, 1.4291, 1.4432, 1.4559, 1.4672, 1.4723, 1.4771, 1.4815, 1.4856, 1.4893, 1.4927, 1.4957, 1.4984, 1.5007, 1.5027}, _
         {0.7301, 0.7293, 0.7316, 0.7299, 0.727, 0.7261, 0.7272, 0.73, 0.7348, 0.7419, 0.7517, 0.7646, 0.781, 0.8013, 0.8257, 0.8548}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976}, _
         {0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997}, _
         {1.4202, 1.3958, 1.3747, 1.3568, 1.3421, 1.3307, 1.3262, 1.3225, 1.3196, 1.3176, 1.3163, 1.3159, 1.3162, 1.3174, 1.3194, 1.3222}, _
         {1.4241, 1.4308, 1.4501, 1.4706, 1.4899, 1.508, 1.5166, 1.5249, 1.5329, 1.5406, 1.548, 1.5551, 1.5619, 1.5684, 1.5746, 1.5805}, _
         {0.7404, 0.7362, 0.7292, 0.7219, 0.7166, 0.7213, 0.7231, 0.7271, 0.7324, 0.7372, 0.7464, 0.7611, 0.7794, 0.8015, 0.8278, 0.8584}}, _
        {{1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0}, _
         {0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992}, _
         {0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964}, _
         {1.4083, 1.3894, 1.3726, 1.3579, 1.3454, 1.3351, 1.3307, 1.3268, 1.3235, 1.3207, 1.3185, 1.3168, 1.3156, 1.315, 1.3149, 1.3153}, _
         {1.4259, 1.4355, 1.4571, 1.4777, 1.4973, 1.5159, 1.5248, 1.5335, 1.5419, 1.5501, 1.558, 1.5657, 1.5731, 1.5803, 1.5872, 1.5939}, _
         {0.7427, 0.738, 0.7297, 0.721, 0.7147, 0.714, 0.7166, 0.7217, 0.7297, 0.741, 0.7558, 0.7747, 0.798, 0.826, 0.8591, 0.8977}}}
    ''' <summary>
    ''' 27 names whose order matches both the cmbFluid items added in Load and the KF, KF_Formula
    ''' and KF_STDdensity arrays; index 26 is the user-defined entry.
    ''' </summary>
    Friend Shared KF_Name() As String = {"Acetylene", "Ammonia", "Arsine", "Boron Trifluoride", "Bromine", _
                                  "Butane", "Carbon Monoxide", "Cyanogen", "Chlorine", "Carbonyl Fluoride", "Carbonyl Sulfide", _
                                  "Carbon Disulfide", "Ethane", "Ethylene", "Fluorine", "Hydrogen", _
                                  "Hydrogen Chloride", "Methane", "Nitrous Oxide", "Neon", "Nitric Oxide", _
                                  "Phosphine", "Propane", "Propylene", "Sulfur Dioxide", "Xenon", "User Defined"}
    ''' <summary>
    ''' Formulas space-padded to five characters, indexed like KF_Name.
    ''' </summary>
    Friend Shared KF_Formula() As String = {"C2H2 ", "NH3  ", "AsH3 ", "BF3  ", "Br2  ", _
                                            "C4H10", "CO   ", "C2N2 ", "Cl2  ", "COF2 ", "COS  ", _
                                            "CS2  ", "C2H6 ", "C2H4 ", "F2   ", "H2   ", _
                                            "HCl  ", "CH4  ", "N2O  ", "Ne   ", "NO   ", _
                                            "PH3  ", "C3H8 ", "C3H6 ", "SO2  ", "Xe   ", _
                                            "UsDef"}
    ''' <summary>
    ''' K-factor per fluid, indexed by cmbFluid.SelectedIndex. btnApply_Click overwrites slot 26
    ''' with the user's value, and Cancel and a finished upload put 1.0 back.
    ''' </summary>
    Friend KF() As Double = {0.5829, 0.731, 0.6735, 0.5082, 0.8083, _
                             0.2631, 1.0, 0.61, 0.86, 0.5428, 0.6606, _
                             0.6026, 0.5, 0.6, 0.9784, 1.0106, _
                             1.0, 0.7175, 0.7128, 1.46, 0.99, _
                             0.759, 0.35, 0.4, 0.69, 1.44, _
                             1.0}
    ''' <summary>
    ''' Standard density per fluid, written to address 304 on upload. Slot 26 defaults to 1.1637,
    ''' the same value as the Carbon Monoxide entry, and is restored to it on Cancel and after
    ''' upload.
    ''' </summary>
    Friend KF_STDdensity() As Double = {1.0818, 0.7076, 3.238, 2.8163, 6.638, _
                                        2.4141, 1.1637, 2.1618, 2.9447, 2.7418, 2.4951, _
                                        3.1626, 1.2494, 1.1647, 1.578, 0.0837, _
                                        1.5147, 0.6656, 1.8284, 0.8379, 1.2466, _
                                        1.4123, 1.8313, 1.7475, 2.6608, 5.4538, _
                                        1.1637}

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Dim MSG As String
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim StyleMsg As String

        MSG = "WARNING: New rescaled User Gas Table was not uploaded in to the instrument." & vbCrLf
        MSG = MSG + "Do You Want Exit without saving New Rescaled User Gas Table parameters?"
        Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel
        StyleMsg = "Click [OK] to Exit without Saving, [Cancel] to Return Back"
        ' Confirmation is asked only once Timer1 has queued its second read batch. [Cancel] leaves
        ' the form open unchanged. [OK] calls Close and then falls through to the resets below, so
        ' both closing paths restore the slot-26 defaults.
        If PGT_Stage2 Then
            Response = MsgBox(MSG, Style, StyleMsg)
            If Response = MsgBoxResult.Ok Then
                ReadyToReadEE = False
                Me.Close()
            Else
                Exit Sub
            End If
        End If
        lblStatus.Text = ""
        ReadyToReadEE = False
        ' Restores the user-defined slot so the next opening starts from the default K-factor and
        ' density instead of the last applied ones.
        KF(26) = 1.0
        KF_STDdensity(26) = 1.1637
        txtUDFluidName.Text = ""
        txtUDFKfactor.Text = ""
        txtUDFdensity.Text = ""

        Me.Close()
    End Sub

    Private Sub UGTReconfiguration_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ReadyToReadEE = False

        ' Every close, whether from Cancel, the end of an upload or the window itself, clears
        ' ReadyToReadEE and queues a read of address 1.
        SendComandToTxQueue("mr,1")

    End Sub

    ''' <summary>
    ''' Resets all rescale state on each showing, so a reopened form starts from stage 0 with
    ''' Rescale and Upload disabled. It then builds the grid once and starts the header reads.
    ''' </summary>
    Private Sub UGTReconfiguration_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim m As Byte

        Chart1.Visible = False
        SpaseCharCounter = 0
        ProgressBar1.Visible = False

        PGT_Loaded = False
        PGT_Stage2 = False
        btnRescale.Enabled = False
        btnUpload.Enabled = False
        GroupBox2.Enabled = False
        PGTLoadActive = False
        cmbFluid.Enabled = True
        txtFSRange.Enabled = True
        txtRescaledBy.Enabled = True
        intEE_Upload = 0
        lblStatus.Text = ""
        txtRescaledBy.Text = ""
        MGT_SAVE_INPROCESS = False
        ' -1 matches no combo index, so the next committed selection, even User Defined, runs the
        ' full handler in cmbFluid_SelectionChangeCommitted.
        FluidIndexHold = -1
        Me.Text = "User Gas Table Reconfiguration U:" + Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") + "   " + allGiDevices(MainForm.CurDevInd).FlowingFluid

        ' Items are added only while the list is empty, so reopening does not duplicate them, and
        ' their order must stay equal to the KF arrays. Setting SelectedItem from code does not
        ' raise SelectionChangeCommitted, so the user-defined fields stay disabled until the user
        ' commits a choice.
        If cmbFluid.Items.Count = 0 Then
            cmbFluid.Items.AddRange(New String() {"Acetylene", "Ammonia", "Arsine", "Boron Trifluoride", "Bromine", _
                                  "Butane", "Carbon Monoxide", "Cyanogen", "Chlorine", "Carbonyl Fluoride", "Carbonyl Sulfide", _
                                  "Carbon Disulfide", "Ethane", "Ethylene", "Fluorine", "Hydrogen", _
                                  "Hydrogen Chloride", "Methane", "Nitrous Oxide", "Neon", "Nitric Oxide", _
                                  "Phosphine", "Propane", "Propylene", "Sulfur Dioxide", "Xenon", "User Defined"})
            cmbFluid.SelectedItem = "User Defined"
        End If
        GroupBox3.Enabled = False
        btnApply.Visible = False

        ' The 8-row, 3-column grid of description, value and unit labels is created only once per
        ' form instance; later showings just clear the value column.
        If FormCompLoaded = False Then
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

            lblDescr(0) = New Label
            lblDescr(0).Size = New Size(180, 20)
            lblDescr(0).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(0).Text = "User Gas Table Fluid Name:"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 0, 0)

            lblDescr(1) = New Label
            lblDescr(1).Size = New Size(200, 20)
            lblDescr(1).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(1).Text = "User Gas Table Full Scale Range:"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 0, 1)

            lblDescr(2) = New Label
            lblDescr(2).AutoSize = False
            lblDescr(2).Size = New Size(200, 20)
            lblDescr(2).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(2).Text = "User Gas Table STD Temperature:"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 0, 2)

            lblDescr(3) = New Label
            lblDescr(3).Size = New Size(180, 20)
            lblDescr(3).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(3).Text = "User Gas Table STD Pressure:"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 0, 3)

            lblDescr(4) = New Label
            lblDescr(4).Size = New Size(220, 20)
            lblDescr(4).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(4).Text = "User Gas Table Fluid STD Density:"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 0, 4)

            lblDescr(5) = New Label
            lblDescr(5).Size = New Size(180, 20)
            lblDescr(5).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(5).Text = "UGT Calibration Gas:"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 0, 5)

            lblDescr(6) = New Label
            lblDescr(6).Size = New Size(160, 20)
            lblDescr(6).TextAlign = ContentAlignment.MiddleLeft
            ' Address 305 receives "NITROGEN PGT" in upload step 5, so after an upload from this
            ' form the labels read "Rescaled By" and "Rescaling Date".
            If allGiDevices(MainForm.CurDevInd).UGT_CalFluidName = "NITROGEN PGT" Then
                lblDescr(6).Text = "UGT Rescaled By:"
            Else
                lblDescr(6).Text = "UGT Calibrated By:"
            End If

            TableLayoutPanel1.Controls.Add(lblDescr(6), 0, 6)

            lblDescr(7) = New Label
            lblDescr(7).Size = New Size(160, 20)
            lblDescr(7).TextAlign = ContentAlignment.MiddleLeft
            If allGiDevices(MainForm.CurDevInd).UGT_CalFluidName = "NITROGEN PGT" Then
                lblDescr(7).Text = "UGT Rescaling Date:"
            Else
                lblDescr(7).Text = "UGT Recalibration Date:"
            End If
            TableLayoutPanel1.Controls.Add(lblDescr(7), 0, 7)

            labels(0) = New Label
            labels(0).Size = New Size(150, 20)
            labels(0).TextAlign = ContentAlignment.MiddleLeft
            labels(0).Text = ""
            TableLayoutPanel1.Controls.Add(labels(0), 1, 0)

            labels(1) = New Label
            labels(1).Size = New Size(120, 20)
            labels(1).TextAlign = ContentAlignment.MiddleLeft
            labels(1).Text = ""
            TableLayoutPanel1.Controls.Add(labels(1), 1, 1)

            labels(2) = New Label
            labels(2).Size = New Size(60, 20)
            labels(2).TextAlign = ContentAlignment.MiddleLeft
            labels(2).Text = ""
            TableLayoutPanel1.Controls.Add(labels(2), 1, 2)

            labels(3) = New Label
            labels(3).Size = New Size(60, 20)
            labels(3).TextAlign = ContentAlignment.MiddleLeft
            labels(3).Text = ""
            TableLayoutPanel1.Controls.Add(labels(3), 1, 3)

            labels(4) = New Label
            labels(4).Size = New Size(60, 20)
            labels(4).TextAlign = ContentAlignment.MiddleLeft
            labels(4).Text = ""
            TableLayoutPanel1.Controls.Add(labels(4), 1, 4)

            labels(5) = New Label
            labels(5).Size = New Size(150, 20)
            labels(5).TextAlign = ContentAlignment.MiddleLeft
            labels(5).Text = ""
            TableLayoutPanel1.Controls.Add(labels(5), 1, 5)

            labels(6) = New Label
            labels(6).Size = New Size(150, 20)
            labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = ""
            TableLayoutPanel1.Controls.Add(labels(6), 1, 6)

            labels(7) = New Label
            labels(7).Size = New Size(120, 20)
            labels(7).TextAlign = ContentAlignment.MiddleLeft
            labels(7).Text = ""
            TableLayoutPanel1.Controls.Add(labels(7), 1, 7)

            Ulabels(0) = New Label
            Ulabels(0).Size = New Size(50, 20)
            Ulabels(0).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(0).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(0), 2, 0)

            Ulabels(1) = New Label
            Ulabels(1).Size = New Size(50, 20)
            Ulabels(1).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(1).Text = "sl/min"
            TableLayoutPanel1.Controls.Add(Ulabels(1), 2, 1)

            Ulabels(2) = New Label
            Ulabels(2).Size = New Size(30, 20)
            Ulabels(2).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(2).Text = "F"
            TableLayoutPanel1.Controls.Add(Ulabels(2), 2, 2)

            Ulabels(3) = New Label
            Ulabels(3).Size = New Size(50, 20)
            Ulabels(3).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(3).Text = "PSIA"
            TableLayoutPanel1.Controls.Add(Ulabels(3), 2, 3)

            Ulabels(4) = New Label
            Ulabels(4).Size = New Size(60, 20)
            Ulabels(4).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(4).Text = "g/litr"
            TableLayoutPanel1.Controls.Add(Ulabels(4), 2, 4)

            Ulabels(5) = New Label
            Ulabels(5).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(5).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(5), 2, 5)

            Ulabels(6) = New Label
            Ulabels(6).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(6).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(6), 2, 6)

            Ulabels(7) = New Label
            Ulabels(7).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(7).Text = ""
            TableLayoutPanel1.Controls.Add(Ulabels(7), 2, 7)

            FormCompLoaded = True
        End If

        ' Clears values left from a previous showing, so that stale header data is not displayed
        ' while the new reads are pending.
        For m = 0 To 7
            labels(m).Text = ""
        Next
        ReadyToReadEE = True

        UpdateParameters()

    End Sub
    ''' <summary>
    ''' Queues reads of addresses 300 to 306 and then 308. These are the header addresses the upload
    ''' writes: name 300, full scale 301, density 304, calibration gas 305, scaled-by 306 and date
    ''' 308. Address 309 is not read.
    ''' </summary>
    Private Sub UpdateParameters()

        Dim i, EE_Val As Integer
        i = 0
        EE_Val = 300

        ' Both bars run from 1 to 8, matching the eight queued reads; this method does not advance
        ' them.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 8
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 8
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1


        ' Sets the main form's queue timer to 200 ms, which paces how quickly the queued commands
        ' are sent.
        MainForm.tmrTxQueue.Interval = 200
        EELoadActive = True

        For i = 0 To 6
            SendComandToTxQueue("mr," & CStr(EE_Val + i))
        Next

        SendComandToTxQueue("mr,308")

    End Sub

    ''' <summary>
    ''' Lets through digits, backspace (8) and the decimal point (46). Enter (13) is also let
    ''' through, after a range check against the displayed limits; any other key is suppressed by
    ''' setting i to 0 and marking it handled.
    ''' </summary>
    Private Sub txtFSRange_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFSRange.KeyPress
        Dim i As Integer
        i = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(i))) And (i <> 8) And (i <> 46) Then
            If i = 13 Then
                ' Val reads the leading number of each text. An in-range value shows nothing, and
                ' an out-of-range value only warns without changing the text.
                If Val(txtFSRange.Text) >= Val(lblMinPosible.Text) And Val(txtFSRange.Text) <= Val(lblMaxPosible.Text) Then

                Else
                    MessageBox.Show("Full Scale Value is out of the range [" & lblMinPosible.Text & " - " & lblMaxPosible.Text & "]: " & txtFSRange.Text & vbCrLf & "Please correct settings and try again!")
                End If

            Else
                i = 0
            End If

        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Before the primary-table reads start, checks the full scale against the displayed limits and
    ''' checks that the scaled-by text is not blank. After the user confirms, it locks the inputs
    ''' and starts GetPGTLinTable.
    ''' </summary>
    Private Sub btnRescale_Click(sender As System.Object, e As System.EventArgs) Handles btnRescale.Click
        Dim s, Msg, StyleMsg As String
        Dim i, SpaceCount As Integer
        Dim Response As MsgBoxResult
        Dim Style As MsgBoxStyle

        ' Index 26 is the user-defined gas, so the message uses the typed fluid name instead of
        ' the combo text.
        If cmbFluid.SelectedIndex = 26 Then
            Msg = "You have selected rescaling instrument UGT#" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") & " to " & txtFSRange.Text & " sl/min of " & txtUDFluidName.Text & "." & vbCrLf
            Msg = Msg + "Do You Want to perform Rescaling procedure based on these settings?"
        Else
            Msg = "You have selected rescaling instrument UGT#" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") & " to " & txtFSRange.Text & " sl/min of " & CStr(cmbFluid.SelectedItem) & "." & vbCrLf
            Msg = Msg + "Do You Want to perform Rescaling procedure based on these settings?"
        End If


        Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel
        StyleMsg = "Click [OK] to Proceed, [Cancel] to Return Back"
        If (Val(txtFSRange.Text) < Val(lblMinPosible.Text)) Or (Val(txtFSRange.Text) > Val(lblMaxPosible.Text)) Then
            MessageBox.Show("New Full Scale Value is out of the permissible range [" & lblMinPosible.Text & " - " & lblMaxPosible.Text & "]: " & txtFSRange.Text & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If

        ' Stored before the scaled-by check, so it holds the typed value even if the user then
        ' aborts.
        ActualFluid_FS_Flow = Val(txtFSRange.Text)

        If Len(txtRescaledBy.Text) < 1 Then
            MessageBox.Show("Field [Scaled By] is empty!" & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        Else
            s = txtRescaledBy.Text
            SpaceCount = 0
            ' Removes one space per pass and counts it. For "  " the count is 2, equal to the
            ' length, so the field is treated as empty; for "A B" the count is 1 against a length
            ' of 3.
            Do
                i = InStr(s, " ")
                If i <> 0 Then
                    SpaceCount = SpaceCount + 1
                    s = Strings.Left(s, i - 1) & Mid(s, i + 1)

                End If

            Loop While i <> 0
            If SpaceCount = Len(txtRescaledBy.Text) Then
                MessageBox.Show("Field [Scaled By] is empty!" & vbCrLf & "Please correct settings and try again!")
                Exit Sub
            Else
                Response = MsgBox(Msg, Style, StyleMsg)
                If Response = MsgBoxResult.Ok Then
                    PGT_Loaded = False
                    PGT_Stage2 = False
                    ' Locked so that the fluid, full scale and signature used in the calculation
                    ' and in the upload cannot change while the reads are pending.
                    cmbFluid.Enabled = False
                    txtFSRange.Enabled = False
                    txtRescaledBy.Enabled = False

                    lblStatus.Text = "Reading Primary Table: Standby..."
                    GetPGTLinTable()
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only counts typed spaces; it never sets Handled, so every key reaches the text box.
    ''' </summary>
    Private Sub txtRescaledBy_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtRescaledBy.KeyPress
        Dim i As Integer
        i = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(i))) And (i <> 8) And (i <> 46) Then
            If i = 32 Then SpaseCharCounter = SpaseCharCounter + 1
        End If
    End Sub
    ''' <summary>
    ''' Queues reads of the 16 even addresses 70, 68 down to 40. It leaves EEMemInd at 69 so that
    ''' Timer1's first tick reads the odd addresses 69 down to 39, four seconds later. It always
    ''' returns 0.
    ''' </summary>
    Friend Function GetPGTLinTable() As Integer
        Dim i, EE_Val As Integer
        Dim j As Byte
        i = 0
        EE_Val = 70

        PGTLoadActive = True
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 31
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1


        For j = 0 To 15
            SendComandToTxQueue("mr," & EE_Val.ToString)
            EE_Val = EE_Val - 2
        Next
        EEMemInd = 69
        ' The 4-second wait gives the queued reads time to be sent before the next batch or the
        ' calculation.
        Timer1.Interval = 4000
        Timer1.Start()

        btnRescale.Enabled = False
        Return i
    End Function

    ''' <summary>
    ''' Two-stage handler. The first tick queues the second batch of 16 reads and rearms for another
    ''' 4 seconds. The second tick stops the timer for good and, only if PGT_Loaded is true, builds
    ''' the new table.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim i, PFSIndex, UpIndex, FFSInt As Integer
        Dim FFS As Double
        Dim m As Byte
        Dim DeltaPFS, Delta As Double

        If Not PGT_Stage2 Then
            Timer1.Stop()
            For i = 0 To 15
                SendComandToTxQueue("mr," & EEMemInd.ToString)
                EEMemInd = EEMemInd - 2
            Next
            PGT_Stage2 = True
            Timer1.Interval = 4000
            Timer1.Start()
        Else
            Timer1.Stop()

            If PGT_Loaded Then
                ' Converts the target flow into a fraction of the primary table's full scale,
                ' capped at 1. For example, target 4 with nominal 10 and KF 0.5 gives 0.8.
                FFS = ActualFluid_FS_Flow / (Val(lblNomFSR.Text) * KF(FluidIndexHold))
                If FFS > 1.0 Then FFS = 1.0

                PFSIndex = 16

                ' Finds the highest index whose fraction is at or above FFS. This loop has no
                ' lower bound, so PGT_PFS(0) must be at least FFS, which is 1.0 at most after the
                ' cap.
                Do
                    PFSIndex = PFSIndex - 1
                Loop While (Val(PGT_PFS(PFSIndex)) < FFS)

                UpIndex = PFSIndex + 1

                ' UpIndex's fraction is below FFS and PFSIndex's is at or above it, so FFS lies
                ' between them. Equal fractions would divide by zero, so the table is rejected and
                ' Upload stays disabled.
                DeltaPFS = Val(PGT_PFS(PFSIndex)) - Val(PGT_PFS(UpIndex))
                If DeltaPFS = 0 Then
                    MessageBox.Show("Primary Gas Table has wrong values!" & vbCrLf & "Please correct primary gas table and try again!")
                    Exit Sub
                End If
                Delta = (FFS - Val(PGT_PFS(UpIndex))) / DeltaPFS

                ' Linear interpolation between the two neighbouring points. With 0.9 at 18000
                ' counts, 0.7 at 14000 counts and FFS 0.8: Delta is 0.5, 0.5 * 4000 = 2000, plus
                ' 14000 gives 16000. Each term is rounded separately by CInt.
                FFSInt = CInt(Delta * (Val(PGT_CFValue(PFSIndex)) - Val(PGT_CFValue(UpIndex)))) + CInt(PGT_CFValue(UpIndex))


                ' The new full-scale counts must be at least 10000, or nothing is built and the
                ' user must pick another full scale.
                If FFSInt >= 10000 Then
                    MgtCFValue(0) = FFSInt.ToString
                    MgtPFS(0) = "1.000000"
                    For m = 1 To 10
                        MgtPFS(m) = CStr(1.0 - (0.1 * m))
                    Next

                    ' Points 1 to 9 are interpolated from the primary table. A negative or failed
                    ' result aborts with Upload still disabled, leaving earlier entries filled.
                    For m = 1 To 9
                        FFSInt = GetMGTCounts(m)
                        If FFSInt >= 0 Then
                            MgtCFValue(m) = CStr(FFSInt)
                        Else

                            MessageBox.Show("New UGT Counts for " & MgtPFS(m) & "% are below zero!" & vbCrLf & "Please select different value of the new Full Scale Range parameter and try again!")
                            Exit Sub
                        End If
                    Next
                    ' The zero-flow point always gets 0 counts, so it is never interpolated.
                    MgtCFValue(10) = ("0")
                    lblStatus.Text = "UGT Table is Ready. Click Upload button to Save!"
                    ShowChart()
                    btnUpload.Enabled = True
                Else
                    MessageBox.Show("New Maximum Range Counts are below 10000!" & vbCrLf & "Please select different value of the new Full Scale Range parameter and try again!")
                    Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the interpolated primary-table counts at the flow MgtPFS(PFS_Ind) *
    ''' ActualFluid_FS_Flow, using the same search and interpolation as Timer1. It returns -1 when
    ''' the two bracketing fractions are equal, after its own message, and when the result is
    ''' negative; the caller treats -1 as "below zero".
    ''' </summary>
    Friend Function GetMGTCounts(PFS_Ind As Integer) As Integer
        Dim PFSIndex, UpIndex, FFSInt As Integer
        Dim FFS As Double
        Dim DeltaPFS, Delta, CurCF As Double

        ' Point flow rescaled to a primary fraction. For example, point 0.5 with full scale 4,
        ' nominal 10 and KF 0.5 gives 2 / 5 = 0.4.
        CurCF = Val(MgtPFS(PFS_Ind)) * ActualFluid_FS_Flow
        FFS = CurCF / (Val(lblNomFSR.Text) * KF(FluidIndexHold))
        PFSIndex = 16
        ' The added PFSIndex > 0 condition stops the search at index 0. VB's And evaluates both
        ' sides, but the lowest index read is still 0.
        Do
            PFSIndex = PFSIndex - 1
        Loop While (Val(PGT_PFS(PFSIndex)) < FFS) And (PFSIndex > 0)

        UpIndex = PFSIndex + 1
        DeltaPFS = Val(PGT_PFS(PFSIndex)) - Val(PGT_PFS(UpIndex))
        If DeltaPFS = 0 Then
            MessageBox.Show("Primary Gas Table has wrong values!" & vbCrLf & "Please correct primary gas table and try again!")
            Return -1
        End If
        Delta = (FFS - Val(PGT_PFS(UpIndex))) / DeltaPFS

        FFSInt = CInt(Delta * (Val(PGT_CFValue(PFSIndex)) - Val(PGT_CFValue(UpIndex)))) + CInt(PGT_CFValue(UpIndex))
        If FFSInt >= 0 Then
            Return FFSInt
        Else
            Return -1
        End If

    End Function
    ''' <summary>
    ''' Plots the 16 primary points in green and the 11 new points in red, with X as a percentage of
    ''' full scale (fraction * 100, rounded) and Y as counts up to PGT_CFValue(0). Series 2 is
    ''' cleared and left empty.
    ''' </summary>
    Public Sub ShowChart()
        Dim MGT As String
        Dim i, j As Byte
        Chart1.Visible = True
        Chart1.Series(0).Points.Clear()
        Chart1.Series(1).Points.Clear()
        Chart1.Series(2).Points.Clear()

        Chart1.ChartAreas("ChartArea1").AxisY.Minimum = 0
        Chart1.ChartAreas("ChartArea1").AxisY.Maximum = Val(PGT_CFValue(0))
        Chart1.ChartAreas("ChartArea1").AxisY.Interval = 2000
        Chart1.ChartAreas("ChartArea1").AxisY.LabelStyle.Interval = 4000
        Chart1.ChartAreas("ChartArea1").AxisX.Minimum = 0
        Chart1.ChartAreas("ChartArea1").AxisX.Maximum = 100
        Chart1.ChartAreas("ChartArea1").AxisX.Interval = 5
        Chart1.ChartAreas("ChartArea1").AxisX.LabelStyle.Interval = 5
        Chart1.Series(0).Color = Color.Green
        Chart1.Series(0).Name = "PGT"
        Chart1.Series(1).Name = "UGT#" + Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##")
        Chart1.Series(1).Color = Color.Red

        For j = 0 To 15
            Chart1.Series(0).Points.AddXY(CInt(Val(PGT_PFS(j)) * 100), CInt(Val(PGT_CFValue(j))))
        Next
        For i = 0 To 10
            Chart1.Series(1).Points.AddXY(CInt(Val(MgtPFS(i)) * 100), CInt(Val(MgtCFValue(i))))
        Next

        If cmbFluid.SelectedIndex = 26 Then
            MGT = txtUDFluidName.Text
        Else
            MGT = CStr(cmbFluid.SelectedItem)

        End If
        Chart1.Titles(0).Text = "UGT#" + Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") + " Rescaling to  " + txtFSRange.Text + " sl/min of " + MGT

    End Sub

    ''' <summary>
    ''' Starts the upload sequence in Timer2 at step 0, with counts written from address 333
    ''' downward. Cancel is disabled so the form cannot be closed partway through the writes.
    ''' </summary>
    Private Sub btnUpload_Click(sender As System.Object, e As System.EventArgs) Handles btnUpload.Click
        'Save rescaled user gas table in to device
        btnCancel.Enabled = False
        Chart1.Visible = False
        lblStatus.Text = "Uploading new User Gas Table in to the instrument. Standby..."
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ' Eight header steps plus 11 count writes and 11 fraction writes give 30 steps, within the
        ' maximum of 33.
        ProgressBar1.Maximum = 33
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        intEE_Upload = 0
        Arr_Ind = 0
        EEMemInd = 333
        Timer2.Interval = 200
        Timer2.Enabled = True
        Timer2.Start()
        MGT_SAVE_INPROCESS = True
    End Sub

    ''' <summary>
    ''' One upload step per 200 ms tick: the timer is stopped, one step is queued, and the timer is
    ''' restarted. Steps 0 to 7 write header fields, step 8 writes counts to the odd addresses 333
    ''' down to 313, and step 9 writes fractions to the even addresses 334 down to 314.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick

        Dim CurDate, DueDate, MGT As String
        Timer2.Stop()
        If intEE_Upload = 0 Then ' Upload UG fluid name
            If cmbFluid.SelectedIndex = 26 Then
                MGT = txtUDFluidName.Text
            Else
                MGT = CStr(cmbFluid.SelectedItem)
            End If
            ' The name and, in later steps, the full scale and the scaled-by text are sent exactly
            ' as typed, so they are not reformatted.
            SendComandToTxQueue("mw,300," & MGT)
            ProgressBar1.PerformStep()
            intEE_Upload = 1
            Timer2.Start()

        ElseIf intEE_Upload = 1 Then  ' Upload UG FS Value
            SendComandToTxQueue("mw,301," & txtFSRange.Text)
            ProgressBar1.PerformStep()
            intEE_Upload = 2
            Timer2.Start()

        ElseIf intEE_Upload = 2 Then  ' Upload UG Std Density
            ' Invariant culture keeps a dot as the decimal separator, and the trailing 0
            ' placeholder forces six decimals; for example, 1.1637 is sent as "1.163700".
            SendComandToTxQueue("mw,304," & KF_STDdensity(cmbFluid.SelectedIndex).ToString("#0.#####0", System.Globalization.CultureInfo.InvariantCulture))
            ProgressBar1.PerformStep()
            intEE_Upload = 3
            Timer2.Start()

        ElseIf intEE_Upload = 3 Then  ' Upload UG CF scaled by
            SendComandToTxQueue("mw,306," & txtRescaledBy.Text)
            ProgressBar1.PerformStep()
            intEE_Upload = 4
            Timer2.Start()

        ElseIf intEE_Upload = 4 Then  ' Upload current date and due date of recalibration
            ' Upload UG test date
            Dim curdate1 As Date
            Dim duedate1 As Date

            ' Month abbreviations come from the current culture because Format is called without
            ' one. Both dates go out in the same tick, and the due date is 12 months after today.
            Dim DateFormat As String = "dd-MMM-yy"
            curdate1 = Date.Now
            CurDate = Format(curdate1, DateFormat)
            SendComandToTxQueue("mw,308," & CurDate)
            ' Upload UG due date
            duedate1 = DateAdd(DateInterval.Month, 12, curdate1)
            DueDate = Format(duedate1, DateFormat)
            SendComandToTxQueue("mw,309," & DueDate)
            ProgressBar1.PerformStep()
            intEE_Upload = 5
            Timer2.Start()
        ElseIf intEE_Upload = 5 Then
            ' Records the calibration gas as "NITROGEN PGT", the text Load checks to choose the
            ' "Rescaled" label wording.
            SendComandToTxQueue("mw,305,NITROGEN PGT")
            ProgressBar1.PerformStep()
            intEE_Upload = 6
            Timer2.Start()

        ElseIf intEE_Upload = 6 Then  ' Upload UG KFactor
            SendComandToTxQueue("mw,310," & KF(cmbFluid.SelectedIndex).ToString(System.Globalization.CultureInfo.InvariantCulture))
            ProgressBar1.PerformStep()
            intEE_Upload = 7
            Timer2.Start()

        ElseIf intEE_Upload = 7 Then  ' Upload UG CF SC temp
            ' Out-of-range or non-numeric temperatures skip the write, but the step still
            ' advances.
            If (Val(SC_Temp_PGT) > 0) And (Val(SC_Temp_PGT) < 50) Then SendComandToTxQueue("mw,311," & SC_Temp_PGT)
            ProgressBar1.PerformStep()
            intEE_Upload = 8
            Timer2.Start()


        ElseIf intEE_Upload = 8 Then  ' Upload MGT CF CounTS
            ' Arr_Ind 0 goes to address 333 and index 10 to 313. After that write EEMemInd becomes
            ' 311, which is below 313, so the sequence switches to fractions starting at 334.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & MgtCFValue(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind = Arr_Ind + 1
            If EEMemInd < 313 Then
                intEE_Upload = 9
                Arr_Ind = 0
                EEMemInd = 334
            End If
            Timer2.Start()

        Else  ' Upload MGT PGScale
            ' Fractions are paired with counts one address apart: index 0 goes to 334, beside its
            ' counts at 333, and index 10 goes to 314.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & MgtPFS(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind = Arr_Ind + 1
            If EEMemInd < 314 Then

                btnCancel.Enabled = True
                Timer2.Enabled = False
                ProgressBar1.Visible = False

                intEE_Upload = 0
                ' After the last write, queues a read of address 20 and a "di" command, then
                ' resets slot 26 and closes; closing also queues "mr,1".
                SendComandToTxQueue("mr,20")
                SendComandToTxQueue("di")
                MessageBox.Show("Device User Gas Calibration Table has been Saved." + vbCrLf + "Click [OK] to continue.", "UGT Rescaling Monitor:")
                KF(26) = 1.0
                KF_STDdensity(26) = 1.1637
                txtUDFluidName.Text = ""
                txtUDFKfactor.Text = ""
                txtUDFdensity.Text = ""
                Me.Close()
            Else
                Timer2.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only on a changed index. User Defined opens the K-factor and density fields and holds
    ''' Rescale until Apply. Any other fluid recomputes the allowed full-scale range from its
    ''' K-factor and clamps the typed value into it.
    ''' </summary>
    Private Sub cmbFluid_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cmbFluid.SelectionChangeCommitted
        If cmbFluid.SelectedIndex <> FluidIndexHold Then
            If cmbFluid.SelectedIndex > 26 Then
                cmbFluid.SelectedIndex = FluidIndexHold
                Exit Sub
            End If
            ' Prefills the fields with slot 26's current values and returns before the limits are
            ' recomputed, so the displayed range stays that of the previous fluid until Apply.
            If cmbFluid.SelectedIndex = 26 Then
                FluidIndexHold = cmbFluid.SelectedIndex
                txtUDFKfactor.Text = Format(KF(FluidIndexHold), "#0.0###")
                txtUDFdensity.Text = Format(KF_STDdensity(FluidIndexHold), "#0.0###")
                GroupBox3.Enabled = True
                btnApply.Visible = True
                btnRescale.Enabled = False
                Exit Sub
            Else
                GroupBox3.Enabled = False
                btnApply.Visible = False
                btnRescale.Enabled = True
            End If

            FluidIndexHold = cmbFluid.SelectedIndex
            lblKF.Text = "KF:" + Format(KF(FluidIndexHold), "#0.0###")
            ' For example, nominal 10 with Ammonia's KF 0.731 gives a maximum of 7.31 and a
            ' minimum of 1.8275, displayed as "7.31000" and "1.82750".
            ActualFluidMaxFlow = Val(lblNomFSR.Text) * KF(FluidIndexHold)
            ActualFluidMinFlow = Val(lblNomFSR.Text) * 0.25 * KF(FluidIndexHold)

            lblMaxPosible.Text = Format(ActualFluidMaxFlow, "#0.####0")
            lblMinPosible.Text = Format(ActualFluidMinFlow, "#0.####0")
            ' ActualFluid_FS_Flow changes here only when clamping happens; otherwise
            ' btnRescale_Click reads it from the text later.
            If Val(txtFSRange.Text) > ActualFluidMaxFlow Then
                txtFSRange.Text = Format(ActualFluidMaxFlow, "#0.####0")
                ActualFluid_FS_Flow = ActualFluidMaxFlow
            End If

            If Val(txtFSRange.Text) < ActualFluidMinFlow Then
                txtFSRange.Text = Format(ActualFluidMinFlow, "#0.####0")
                ActualFluid_FS_Flow = ActualFluidMinFlow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same key filtering as txtFSRange; Enter only warns when the value lies outside 0.1 to 10.
    ''' </summary>
    Private Sub txtUDFKfactor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDFKfactor.KeyPress
        Dim i As Integer
        i = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(i))) And (i <> 8) And (i <> 46) Then
            If i = 13 Then
                If (Val(txtUDFKfactor.Text) <= 10.0) And (Val(txtUDFKfactor.Text) >= 0.1) Then

                Else
                    MessageBox.Show("User Defined K-Factor Value is out of the range [0.1 - 10.0]: " & txtUDFKfactor.Text & vbCrLf & "Please correct settings and try again!")
                End If

            Else
                i = 0
            End If

        End If
        If i = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same key filtering; Enter only warns when the value lies outside 0.001 to 10 g/l, while
    ''' btnApply_Click accepts up to 20.
    ''' </summary>
    Private Sub txtUDFdensity_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDFdensity.KeyPress
        Dim i As Integer
        i = Asc(e.KeyChar)
        If (Not IsNumeric(Chr(i))) And (i <> 8) And (i <> 46) Then
            If i = 13 Then
                If (Val(txtUDFdensity.Text) <= 10.0) And (Val(txtUDFdensity.Text) >= 0.001) Then

                Else
                    MessageBox.Show("User Defined Density Value is out of the range [0.001 - 10.0 g/l]: " & txtUDFdensity.Text & vbCrLf & "Please correct settings and try again!")
                End If

            Else
                i = 0
            End If

        End If
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the user-defined K-factor, density and name, stores the two numbers in slot
    ''' FluidIndexHold, which is 26 because Apply is visible only for User Defined, and then applies
    ''' the same range calculation and clamping as a fluid change.
    ''' </summary>
    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click

        If (Val(txtUDFKfactor.Text) > 10.0) Or (Val(txtUDFKfactor.Text) < 0.1) Then
            MessageBox.Show("User Defined K-Factor Value is out of the range [0.1 - 10.0]: " & txtUDFKfactor.Text & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If

        If (Val(txtUDFdensity.Text) > 20.0) Or (Val(txtUDFdensity.Text) < 0.001) Then
            MessageBox.Show("User Defined Density Value is out of the range [0.001 - 20.0 g/l]: " & txtUDFdensity.Text & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If

        If Len(txtUDFluidName.Text) = 0 Then
            MessageBox.Show("User Defined Fluid Name is empty." & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If

        ' Index 26 of KF and KF_STDdensity is overwritten here. Both are reset to 1.0 and 1.1637
        ' when the form is closed by Cancel or after an upload.
        KF(FluidIndexHold) = Val(txtUDFKfactor.Text)
        KF_STDdensity(FluidIndexHold) = Val(txtUDFdensity.Text)

        ' Limits are recomputed from the new K-factor, since the limits shown on screen still
        ' belonged to the previously selected fluid.
        lblKF.Text = "KF:" + Format(KF(FluidIndexHold), "#0.0###")
        ActualFluidMaxFlow = Val(lblNomFSR.Text) * KF(FluidIndexHold)
        ActualFluidMinFlow = Val(lblNomFSR.Text) * 0.25 * KF(FluidIndexHold)

        lblMaxPosible.Text = Format(ActualFluidMaxFlow, "#0.####0")
        lblMinPosible.Text = Format(ActualFluidMinFlow, "#0.####0")
        If Val(txtFSRange.Text) > ActualFluidMaxFlow Then
            txtFSRange.Text = Format(ActualFluidMaxFlow, "#0.####0")
            ActualFluid_FS_Flow = ActualFluidMaxFlow
        End If

        If Val(txtFSRange.Text) < ActualFluidMinFlow Then
            txtFSRange.Text = Format(ActualFluidMinFlow, "#0.####0")
            ActualFluid_FS_Flow = ActualFluidMinFlow
        End If

        ' Locks the entered values and enables Rescale, the only route to the reads and
        ' calculation.
        GroupBox3.Enabled = False
        btnApply.Visible = False
        btnRescale.Enabled = True


    End Sub
End Class
