' Rescales the instrument's main gas table to a new full-scale flow of a chosen fluid by
' interpolating the primary table's counts, then writes the result back through
' SendComandToTxQueue. Loading queues "mr" reads of the header cells. Committing a fluid sets
' FluidIndexHold and the permitted range from OOB17Kfactors. Rescale queues 32 primary-table reads
' in two batches, 4 s apart, through GetPGTLinTable and Timer1; Timer1's second tick, once
' PGT_Loaded is true, builds MgtCFValue and MgtPFS with GetMGTCounts and plots them. Upload then
' runs Timer2 as a step machine that sends one "mw" write per 200 ms tick and closes the form at
' the end.
Imports System.Windows.Forms.DataVisualization.Charting


Public Class MGTReconfiguration
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ReadyToReadEE is raised at the end of Load and lowered on every exit path. FormCompLoaded
    ''' keeps the dynamic labels from being built twice. EELoadActive is raised when
    ''' UpdateParameters queues its reads.
    ''' </summary>
    Friend ReadyToReadEE As Boolean = False, FormCompLoaded As Boolean = False, EELoadActive As Boolean = False
    ''' <summary>
    ''' Each array has 11 slots, but only indexes 0 to 7 are created, one per row of
    ''' TableLayoutPanel1: labels hold values in column 1 and Ulabels hold units in column 2.
    ''' </summary>
    Friend labels(10) As Label, txtBoxes(10) As TextBox, Ulabels(10) As Label
    Private lblDescr(10) As Label
    Friend StateCounter As Integer = 0
    ''' <summary>
    ''' SpaseCharCounter counts spaces typed into txtRescaledBy and is reset on each Load.
    ''' </summary>
    Private EEAddress As Integer, SpaseCharCounter As Integer = 0
    ''' <summary>
    ''' Last accepted fluid index, used as the second index into OOB17Kfactors; -1 means no fluid
    ''' has been committed since Load, and after a commit it is 0 to 5.
    ''' </summary>
    Friend FluidIndexHold As Integer = 0

    ''' <summary>
    ''' Bound 17 gives 18 slots. Points 0 to 15 form a table, and slot 16 is read as the lower
    ''' neighbour when a search stops at 15. The searches assume PGT_PFS falls from index 0 toward
    ''' 15. Within this class the PGT arrays are only read; being Friend, they can be filled from
    ''' elsewhere in the assembly.
    ''' </summary>
    Friend PGT_PFS(17), PGT_CFValue(17), MgtPFS(17), MgtCFValue(17) As String
    ''' <summary>
    ''' EEMemInd is the running cell address, stepped down by 2 through the second read batch and
    ''' through both write passes of Timer2. PGT_Stage2 turns true when the second batch is queued,
    ''' and PGT_Loaded must be true before Timer1 computes anything.
    ''' </summary>
    Friend EEMemInd As Integer, PGT_Stage2 As Boolean = False, PGT_Loaded As Boolean = False
    ''' <summary>
    ''' intEE_Upload is the Timer2 step: 0 to 6 write header cells, 7 writes count cells and 8
    ''' writes percent cells.
    ''' </summary>
    Friend PGTLoadActive As Boolean = False, intEE_Upload As Integer = 0
    ''' <summary>
    ''' Position in MgtCFValue or MgtPFS during upload; reset to 0 when the counts pass hands over
    ''' to the percents pass.
    ''' </summary>
    Private Arr_Ind As Integer = 0
    Friend MGT_SAVE_INPROCESS As Boolean = False
    ''' <summary>
    ''' ActualFluidMaxFlow and ActualFluidMinFlow are the permitted range in sl/min for the
    ''' committed fluid; ActualFluid_FS_Flow is the requested full scale that the interpolation
    ''' scales by.
    ''' </summary>
    Friend N2MaxFlow As Double = 0.0125, ActualFluidMaxFlow As Double, ActualFluidMinFlow As Double
    ''' <summary>
    ''' ModFSIndex selects the first dimension of OOB17Kfactors; nothing in this class changes it
    ''' from 0.
    ''' </summary>
    Friend ActualFluid_FS_Flow As Double, ModFSIndex As Integer = 0

    ''' <summary>
    ''' One standard density per cmbFluid item in the same order, 11 in all, so Timer2 can index it
    ''' directly with SelectedIndex.
    ''' </summary>
    Friend FluidSTDdensityArray() As Double = {1.16375, 1.203783, 1.328537, 1.659042, 0.166277, 1.828484, 1.0, 1.0, 1.0, 1.0, 1.0}
    ''' <summary>
    ''' Dimensions are ModFSIndex 0-6, fluid 0-5 and point 0-15. Column 15 is used at full scale for
    ''' the range maximum and in Timer1, column 2 for the range minimum, and GetMGTCounts uses
    ''' column 15 - j for table point j, so column order runs opposite to the PFS index. The first
    ''' fluid's row is all 1.0 in every block, so its permitted maximum equals lblNomFSR.
    ''' </summary>
    Friend OOB17Kfactors(,,) As Double = New Double(6, 5, 15) {
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968, 0.9968},
            {0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949, 0.9949},
            {1.4044, 1.4066, 1.4102, 1.4152, 1.4216, 1.4294, 1.4338, 1.4386, 1.4437, 1.4492, 1.455, 1.4612, 1.4677, 1.4746, 1.4818, 1.4894},
            {1.285, 1.275, 1.263, 1.249, 1.233, 1.215, 1.2053, 1.195, 1.1843, 1.173, 1.1613, 1.149, 1.1363, 1.123, 1.1093, 1.095},
            {0.7794, 0.7669, 0.7612, 0.7625, 0.7706, 0.7857, 0.7958, 0.8076, 0.8212, 0.8365, 0.8535, 0.8722, 0.8927, 0.9149, 0.9388, 0.9644}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889, 0.9889},
            {0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986, 0.986},
            {1.3948, 1.3943, 1.3954, 1.3981, 1.4024, 1.4083, 1.4119, 1.4158, 1.4202, 1.4249, 1.4301, 1.4356, 1.4416, 1.4479, 1.4547, 1.4618},
            {1.4278, 1.4221, 1.4157, 1.4124, 1.4069, 1.3992, 1.3956, 1.3892, 1.3836, 1.3788, 1.3735, 1.3646, 1.3552, 1.3453, 1.3346, 1.2998},
            {0.7487, 0.7414, 0.7395, 0.743, 0.7519, 0.7662, 0.7754, 0.7859, 0.7978, 0.811, 0.8256, 0.8415, 0.8588, 0.8774, 0.8974, 0.9187}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898, 0.9898},
            {1.4041, 1.3961, 1.3901, 1.3861, 1.3841, 1.3841, 1.3849, 1.3861, 1.3879, 1.3901, 1.3929, 1.3961, 1.3999, 1.4041, 1.4089, 1.4141},
            {1.4149, 1.4325, 1.4471, 1.4589, 1.4677, 1.4737, 1.4755, 1.4767, 1.4771, 1.4769, 1.4758, 1.4741, 1.4716, 1.4685, 1.4645, 1.4599},
            {0.7423, 0.7407, 0.7391, 0.7429, 0.7468, 0.7516, 0.7587, 0.7673, 0.7773, 0.7887, 0.8016, 0.8159, 0.8317, 0.8489, 0.8675, 0.8876}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969, 0.9969},
            {0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946, 0.9946},
            {1.4097, 1.4042, 1.4007, 1.3992, 1.3997, 1.4022, 1.4042, 1.4067, 1.4097, 1.4132, 1.4172, 1.4217, 1.4267, 1.4322, 1.4382, 1.4447},
            {1.4134, 1.4203, 1.425, 1.4274, 1.4276, 1.4257, 1.4238, 1.4214, 1.4185, 1.415, 1.411, 1.4064, 1.4012, 1.3955, 1.3892, 1.3824},
            {0.7459, 0.7454, 0.7462, 0.7509, 0.7582, 0.7693, 0.7765, 0.785, 0.7942, 0.8048, 0.8182, 0.8335, 0.8515, 0.8733, 0.8993, 0.9288}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956, 0.9956},
            {0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944, 0.9944},
            {1.4009, 1.3882, 1.3771, 1.3676, 1.3597, 1.3534, 1.3509, 1.3487, 1.347, 1.3456, 1.3447, 1.3441, 1.344, 1.3442, 1.3449, 1.3459},
            {1.4158, 1.4202, 1.4291, 1.4432, 1.4559, 1.4672, 1.4723, 1.4771, 1.4815, 1.4856, 1.4893, 1.4927, 1.4957, 1.4984, 1.5007, 1.5027},
            {0.7301, 0.7293, 0.7316, 0.7299, 0.727, 0.7261, 0.7272, 0.73, 0.7348, 0.7419, 0.7517, 0.7646, 0.781, 0.8013, 0.8257, 0.8548}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976, 0.9976},
            {0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997, 0.997},
            {1.4202, 1.3958, 1.3747, 1.3568, 1.3421, 1.3307, 1.3262, 1.3225, 1.3196, 1.3176, 1.3163, 1.3159, 1.3162, 1.3174, 1.3194, 1.3222},
            {1.4241, 1.4308, 1.4501, 1.4706, 1.4899, 1.508, 1.5166, 1.5249, 1.5329, 1.5406, 1.548, 1.5551, 1.5619, 1.5684, 1.5746, 1.5805},
            {0.7404, 0.7418, 0.7334, 0.726, 0.7221, 0.7229, 0.7231, 0.7242, 0.7255, 0.7304, 0.734, 0.7389, 0.7437, 0.7484, 0.7507, 0.7565}
        },
        {
            {1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0, 1.0},
            {0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992, 0.9992},
            {0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964, 0.9964},
            {1.4083, 1.3894, 1.3726, 1.3579, 1.3454, 1.3351, 1.3307, 1.3268, 1.3235, 1.3207, 1.3185, 1.3168, 1.3156, 1.315, 1.3149, 1.3153},
            {1.4259, 1.4355, 1.4571, 1.4777, 1.4973, 1.5159, 1.5248, 1.5335, 1.5419, 1.5501, 1.558, 1.5657, 1.5731, 1.5803, 1.5872, 1.5939},
            {0.7427, 0.738, 0.7297, 0.721, 0.7147, 0.714, 0.7166, 0.7217, 0.7297, 0.741, 0.7558, 0.7747, 0.798, 0.826, 0.8591, 0.8977}
        }
    }

    ''' <summary>
    ''' PGT_Stage2 turns true only when Timer1 queues the second half of the primary-table reads, so
    ''' the warning appears once a rescale has reached that point. Answering Cancel leaves the form
    ''' open and sends nothing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim strRez As String, msgInfo As String, MsgAns As MsgBoxResult
        strRez = "WARNING: New rescaled Main Gas Table was not uploaded in to the instrument." & vbCrLf & _
                 "Do You Want Exit without saving Main Gas Table parameters?"
        msgInfo = "Click [OK] to Exit, [Cancel] to Return Back"
        If PGT_Stage2 Then
            MsgAns = MsgBox(strRez, vbOKCancel + vbInformation + vbDefaultButton2, msgInfo)
            If MsgAns = MsgBoxResult.Ok Then
                ReadyToReadEE = False
                SendComandToTxQueue("write,9,0")
                SendComandToTxQueue("mr,1")
                Me.Close()
            Else
                Exit Sub
            End If
        End If
        lblStatus.Text = ""
        ' Every exit writes 0 to cell 9, replacing the value btnUpload puts there, then queues
        ' "mr,1".
        ReadyToReadEE = False
        SendComandToTxQueue("write,9,0")
        SendComandToTxQueue("mr,1")
        Me.Close()
    End Sub

    Private Sub MGTReconfiguration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Sends the same exit commands as btnCancel, after the last table write.
        Timer2.Stop()
        ' Timer2 was stopped just above, so an unfinished upload queues no more table writes after
        ' the exit commands below.
        ReadyToReadEE = False
        SendComandToTxQueue("write,9,0")
        SendComandToTxQueue("mr,1")
    End Sub

    ''' <summary>
    ''' Resets every flag and control for a fresh run, builds the parameter grid once, then starts
    ''' the header reads.
    ''' </summary>
    Private Sub MGTReconfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Byte
        Chart1.Visible = False
        SpaseCharCounter = 0
        ProgressBar1.Visible = False
        PGT_Loaded = False : PGT_Stage2 = False
        btnRescale.Enabled = False : btnUpload.Enabled = False
        GroupBox2.Enabled = False : PGTLoadActive = False
        cmbFluid.Enabled = True : btnCancel.Enabled = True
        txtFSRange.Enabled = True
        txtRescaledBy.Enabled = True
        intEE_Upload = 0 : lblStatus.Text = ""
        txtRescaledBy.Text = "" : MGT_SAVE_INPROCESS = False
        FluidIndexHold = -1
        ' Items are added only once. FluidIndexHold starts at -1, so the first fluid chosen, even
        ' the one the combo still shows, recomputes the limits and the factors used.
        If cmbFluid.Items.Count = 0 Then
            cmbFluid.Items.AddRange(New String() {"Nitrogen", "Air", "Oxygen", "Argon", "Helium", "CO2", _
            "Reserved1", "Reserved2", "Reserved3", "Reserved4", "Reserved5"})
            cmbFluid.SelectedItem = "Reserved5"
        End If
        If Not FormCompLoaded Then
            ' The grid has three columns: column 0 holds descriptions from lblDescr, column 1
            ' holds values from labels and column 2 holds units from Ulabels, across rows 0 to 7.
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

            lblDescr(0) = New Label
            lblDescr(0).Size = New Size(180, 20)
            lblDescr(0).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(0).Text = "Customer Selected Fluid Name:"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 0, 0)

            lblDescr(1) = New Label
            lblDescr(1).Size = New Size(200, 20)
            lblDescr(1).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(1).Text = "Customer Selected Full Scale Range:"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 0, 1)

            lblDescr(2) = New Label
            lblDescr(2).AutoSize = False
            lblDescr(2).Size = New Size(200, 20)
            lblDescr(2).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(2).Text = "Customer Selected STD Temperature:"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 0, 2)

            lblDescr(3) = New Label
            lblDescr(3).Size = New Size(180, 20)
            lblDescr(3).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(3).Text = "Customer Selected STD Pressure:"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 0, 3)

            lblDescr(4) = New Label
            lblDescr(4).Size = New Size(220, 20)
            lblDescr(4).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(4).Text = "Customer Selected Fluid STD Densiti:"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 0, 4)

            lblDescr(5) = New Label
            lblDescr(5).Size = New Size(160, 20)
            lblDescr(5).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(5).Text = "Instrument Rescaled By:"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 0, 5)

            lblDescr(6) = New Label
            lblDescr(6).Size = New Size(160, 20)
            lblDescr(6).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Instrument Rescaling Date:"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 0, 6)

            lblDescr(7) = New Label
            lblDescr(7).Size = New Size(180, 20)
            lblDescr(7).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Main Gas Table Rescaling Counter:"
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
            labels(6).Size = New Size(120, 20)
            labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = ""
            TableLayoutPanel1.Controls.Add(labels(6), 1, 6)

            labels(7) = New Label
            labels(7).Size = New Size(60, 20)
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

        ' Value cells are emptied on each load so no earlier reading stays on screen before new
        ' values arrive.
        For i = 0 To 7
            labels(i).Text = ""
        Next

        ' The flag is raised before UpdateParameters queues the reads.
        ReadyToReadEE = True
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Queues nine reads, cell 111 first and then cells 71 to 78, and sizes both progress bars to
    ''' 1-8. It also sets MainForm's tmrTxQueue to 200 ms, the same spacing Timer2 uses for writes.
    ''' </summary>
    Private Sub UpdateParameters()
        Dim i As Integer, EEAddr As Integer = 0
        EEAddr = 71
        MainForm.ProgressBar1.Visible = True : MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 8 : MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1 : ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1 : ProgressBar1.Maximum = 8
        ProgressBar1.Value = 1 : ProgressBar1.Step = 1
        MainForm.tmrTxQueue.Interval = 200
        EELoadActive = True
        SendComandToTxQueue("mr,111")
        For i = 0 To 7
            SendComandToTxQueue("mr," & CStr(EEAddr + i))
        Next
    End Sub

    ''' <summary>
    ''' Digits, backspace (8) and '.' (46) pass through. Enter (13) is not swallowed; it only checks
    ''' the value against the two range labels and shows a message. Every other key is turned into 0
    ''' and swallowed. Val reads only the leading number, so "12.5.3" is checked as 12.5.
    ''' </summary>
    Private Sub txtFSRange_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFSRange.KeyPress
        Dim FilterChar As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(FilterChar)) And FilterChar <> 8 And FilterChar <> 46 Then
            If FilterChar = 13 Then
                If Val((txtFSRange.Text)) >= Val(lblMinPosible.Text) And _
                Val((txtFSRange.Text)) <= Val(lblMaxPosible.Text) Then
                Else
                    MessageBox.Show("Full Scale Value is out of the range [" & lblMinPosible.Text & " - " & _
                      lblMaxPosible.Text & "]: " & txtFSRange.Text & vbCrLf & _
                      "Please correct settings and try again!")
                End If
            Else
                FilterChar = 0
            End If
        End If
        If FilterChar = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnRescale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRescale.Click
        Dim strRez As String, msgInfo As String, MsgAns As MsgBoxResult, intMsgStyle As MsgBoxStyle, _
           PosCharSpase As Integer, RescaleString As String, SpaseCounter As Integer

        strRez = "You have selected rescaling instrument MGT to " & txtFSRange.Text & " sl/min of " & _
                 CType(cmbFluid.SelectedItem, String) & "." & vbCrLf & _
                 "Do You Want to perform Rescaling procedure based on these settings?"

        intMsgStyle = vbOKCancel + vbInformation + vbDefaultButton2
        msgInfo = "Click [OK] to Proceed, [Cancel] to Return Back"

        ' The range is checked again here because Enter in txtFSRange only warns and does not
        ' block.
        If Val((txtFSRange.Text)) < Val(lblMinPosible.Text) Or _
            Val((txtFSRange.Text)) > Val(lblMaxPosible.Text) Then
            MessageBox.Show("New Full Scale Value is out of the permissible range [" & lblMinPosible.Text & " - " & _
                lblMaxPosible.Text & "]: " & txtFSRange.Text & vbCrLf & _
                "Please correct settings and try again!")
            Exit Sub
        End If
        ' Stored before the remaining checks, for Timer1 and GetMGTCounts to use later.
        ActualFluid_FS_Flow = Val(txtFSRange.Text)
        If Len(txtRescaledBy.Text) < 1 Then
            MessageBox.Show("Field [Scaled By] is empty!" & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If
        'Next appropriate spase position
        RescaleString = txtRescaledBy.Text : SpaseCounter = 0
        ' Each pass removes one space and counts it. For example, "  " gives 2, equal to its
        ' length, so it is rejected; "A B" gives 1 of 3 and passes.
        Do
            PosCharSpase = InStr(RescaleString, " ")
            If PosCharSpase Then
                SpaseCounter += 1
                RescaleString = Strings.Left(RescaleString, PosCharSpase - 1) & Mid(RescaleString, PosCharSpase + 1)
            End If
        Loop While PosCharSpase

        If SpaseCounter = Len(txtRescaledBy.Text) Then
            MessageBox.Show("Field [Scaled By] is empty!" & vbCrLf & "Please correct settings and try again!")
            Exit Sub
        End If

        MsgAns = MsgBox(strRez, intMsgStyle, msgInfo)

        ' Inputs are locked so fluid, range and name cannot change while the tables are read and
        ' computed.
        If MsgAns = MsgBoxResult.Ok Then
            PGT_Loaded = False : PGT_Stage2 = False
            cmbFluid.Enabled = False
            txtFSRange.Enabled = False
            txtRescaledBy.Enabled = False
            lblStatus.Text = "Reading Primary Table: Standby..."
            GetPGTLinTable()
        End If
    End Sub

    ''' <summary>
    ''' Only counts spaces and suppresses no key, so unlike txtFSRange any character can be typed.
    ''' </summary>
    Private Sub txtRescaledBy_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRescaledBy.KeyPress
        Dim FilterChar As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(FilterChar)) And FilterChar <> 8 And FilterChar <> 46 Then
            If FilterChar = 32 Then
                SpaseCharCounter += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 16 reads at the even cells 70 down to 40. It then sets EEMemInd to 69, so Timer1's
    ''' first tick reads the odd cells 69 down to 39. btnRescale is disabled here, and in this class
    ''' only committing a different fluid enables it again.
    ''' </summary>
    Friend Function GetPGTLinTable() As Integer
        Dim i As Byte, EEAddr As Integer = 0
        EEAddr = 70 : PGTLoadActive = True
        ProgressBar1.Visible = True : ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 31 : ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        For i = 0 To 15
            SendComandToTxQueue("mr," & (EEAddr).ToString)
            EEAddr = EEAddr - 2
        Next
        EEMemInd = 69
        Timer1.Interval = 4000
        Timer1.Start()
        btnRescale.Enabled = False
    End Function

    ''' <summary>
    ''' Runs twice per rescale: the first tick queues the second read batch, and the second tick, 4
    ''' s later, computes the new table.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim ReqFlowVal, STDFlowVal, RescaleFactor As Double, STDCounts, Index As Integer
        Dim UpperPFS, LowerPFS As Double, NewCount As Integer
        Dim i, j As Byte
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
            ' If the primary table is not loaded by the second tick, nothing is built and Timer1
            ' stays stopped.
            If PGT_Loaded Then
                ' The requested full scale as a fraction of the nominal range, corrected by the
                ' column-15 K factor. For example, 8 sl/min with lblNomFSR 10 and K 1.0 gives 0.8.
                ' It is capped at 1.
                ReqFlowVal = ActualFluid_FS_Flow / (Val(lblNomFSR.Text) * OOB17Kfactors(ModFSIndex, FluidIndexHold, 15))
                If ReqFlowVal > 1 Then ReqFlowVal = 1
                ' The search walks down from 15 and stops at the first index whose PFS is at least
                ' ReqFlowVal, so Index and Index+1 bracket it. It needs PGT_PFS(0) to be at least
                ' ReqFlowVal.
                Index = 16
                Do
                    Index -= 1
                Loop While Val(PGT_PFS(Index)) < ReqFlowVal
                LowerPFS = Val(PGT_PFS(Index))
                UpperPFS = Val(PGT_PFS(Index + 1))
                ' Here RescaleFactor is the width of the bracketing interval; zero means two equal
                ' points and no interpolation is possible.
                RescaleFactor = LowerPFS - UpperPFS
                If RescaleFactor = 0 Then
                    MessageBox.Show("Primary Gas Table has wrong values!" & vbCrLf & _
                                    "Please correct primary gas table and try again!")
                    Exit Sub
                End If
                ' Linear interpolation. With PFS 0.8 and 0.6, counts 40000 and 30000, and
                ' ReqFlowVal 0.7, the fraction is 0.5, and the count is 0.5 * 10000 + 30000 =
                ' 35000.
                STDFlowVal = (ReqFlowVal - UpperPFS) / RescaleFactor
                NewCount = CInt(STDFlowVal * (Val(PGT_CFValue(Index)) - Val(PGT_CFValue(Index + 1)))) + _
                            CInt(PGT_CFValue(Index + 1))
                ' A full-scale count below 10000 builds nothing and leaves Upload disabled.
                If NewCount >= 10000 Then
                    MgtCFValue(0) = NewCount.ToString : MgtPFS(0) = "1.000000"
                    ' This copy sets every MgtPFS entry, index 0 included, from PGT_PFS, so the
                    ' new table keeps the primary table's percent points.
                    For i = 0 To 15
                        MgtPFS(i) = PGT_PFS(i)
                    Next
                    ' Only points 1 to 14 are interpolated: point 0 holds NewCount and point 15 is
                    ' fixed at 0. A negative result stops the loop with Upload still disabled.
                    For j = 1 To 14
                        STDCounts = GetMGTCounts(j)
                        If STDCounts >= 0 Then
                            MgtCFValue(j) = CType(STDCounts, String)
                        Else
                            MessageBox.Show("New MGT Counts for " & MgtPFS(j) & "% are below zero!" & vbCrLf & _
                                            "Please select different value of the new Full Scale Range parameter and try again!")
                            Exit Sub
                        End If
                    Next
                    MgtCFValue(15) = "0"
                    lblStatus.Text = "MGT Table is Ready. Click Upload button to Save!"
                    ShowChart()
                    btnUpload.Enabled = True
                Else
                    MessageBox.Show("New Maximum Range Counts are below 10000!" & vbCrLf & _
                                    "Please select different value of the new Full Scale Range parameter and try again!")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns table point PFS_Ind into counts. The point's actual flow, MgtPFS *
    ''' ActualFluid_FS_Flow, is divided by the nominal range and the K factor at column 15 - PFS_Ind
    ''' to give a fraction of the primary table, which is then interpolated. For example, MgtPFS(1)
    ''' 0.9, full scale 8, lblNomFSR 10 and K 1.0 give 0.72.
    ''' </summary>
    Friend Function GetMGTCounts(ByVal PFS_Ind As Integer) As Integer
        Dim FlowStep, MGTFlow, lStd, RescaleFactor As Double, NewCount As Integer, index As Integer
        Dim fLower, fUpper As Double
        FlowStep = Val(MgtPFS(PFS_Ind)) * ActualFluid_FS_Flow
        MGTFlow = FlowStep / (Val(lblNomFSR.Text) * OOB17Kfactors(ModFSIndex, FluidIndexHold, 15 - PFS_Ind))
        index = 16
        ' The index > 0 test ends the search at 0 at the latest, so index never goes negative.
        Do
            index -= 1
        Loop While Val(PGT_PFS(index)) < MGTFlow And index > 0
        fLower = Val(PGT_PFS(index + 1))
        fUpper = Val(PGT_PFS(index))
        RescaleFactor = fUpper - fLower
        ' Returns -1 here as it does for a negative count, so the caller shows its below-zero
        ' message after this one.
        If RescaleFactor = 0 Then
            MessageBox.Show("Primary Gas Table has wrong values!" & vbCrLf & _
                            "Please correct primary gas table and try again!")
            Return -1
        End If
        ' fLower comes from index+1 and fUpper from index, the lower and higher PFS of the
        ' bracket.
        lStd = (MGTFlow - fLower) / RescaleFactor
        NewCount = CInt(lStd * (Val(PGT_CFValue(index)) - Val(PGT_CFValue(index + 1)))) + _
                    CInt(PGT_CFValue(index + 1))
        If NewCount >= 0 Then
            Return NewCount
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Plots the primary table in green and the new table in red: counts on Y from 0 to
    ''' PGT_CFValue(0), and PFS as percent on X, so 0.25 becomes 25. Series 2 is cleared but not
    ''' filled.
    ''' </summary>
    Public Sub ShowChart()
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
        Chart1.Series(1).Name = "MGT"
        Chart1.Series(1).Color = Color.Red
        For i = 0 To 15
            Chart1.Series(0).Points.AddXY(CInt(Val(PGT_PFS(i)) * 100), CInt(Val((PGT_CFValue(i)))))
        Next
        For j = 0 To 15
            Chart1.Series(1).Points.AddXY(CInt(Val(MgtPFS(j)) * 100), CInt(Val(MgtCFValue(j))))
        Next
        Chart1.Titles(0).Text = "MGT Rescaling to  " & txtFSRange.Text & "sl/min"
    End Sub

    ''' <summary>
    ''' Writes a fixed value to cell 9 before the table writes, and every exit path writes 0 there.
    ''' The bar's 1-40 span fits 39 steps: 7 header cells, 16 count cells and 16 percent cells.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Chart1.Visible = False
        lblStatus.Text = "Uploading new Main Gas Table in to the instrument. Standby..."
        SendComandToTxQueue("write,9,19840208")
        btnCancel.Enabled = False
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 40
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        intEE_Upload = 0 : Arr_Ind = 0
        EEMemInd = 109
        Timer2.Interval = 200
        Timer2.Enabled = True
        Timer2.Start()
        MGT_SAVE_INPROCESS = True
    End Sub

    ''' <summary>
    ''' Each tick stops the timer, queues one command, advances intEE_Upload and restarts, so writes
    ''' go out at least 200 ms apart and never overlap.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim DateFormatS, FormatedSTDS As String, CurrentDateS As Date
        Timer2.Stop()
        If intEE_Upload = 0 Then
            SendComandToTxQueue("mw,71," & CType(cmbFluid.SelectedItem, String))
            ProgressBar1.PerformStep()
            intEE_Upload = 1
            Timer2.Start()
        ElseIf intEE_Upload = 1 Then
            SendComandToTxQueue("mw,72," & txtFSRange.Text)
            ProgressBar1.PerformStep()
            intEE_Upload = 2
            Timer2.Start()
        ElseIf intEE_Upload = 2 Then
            ' The invariant culture makes the decimal separator a dot on any locale.
            SendComandToTxQueue("mw,75," & FluidSTDdensityArray(cmbFluid.SelectedIndex).ToString("#0.#####0", System.Globalization.CultureInfo.InvariantCulture))
            ProgressBar1.PerformStep()
            intEE_Upload = 3
            Timer2.Start()
        ElseIf intEE_Upload = 3 Then
            SendComandToTxQueue("mw,76," & txtRescaledBy.Text)
            ProgressBar1.PerformStep()
            intEE_Upload = 4
            Timer2.Start()
        ElseIf intEE_Upload = 4 Then
            ' The local date is formatted with the current culture's month abbreviation.
            DateFormatS = "dd-MMM-yy"
            CurrentDateS = Date.Now
            FormatedSTDS = Format(CurrentDateS, DateFormatS)
            SendComandToTxQueue("mw,77," & FormatedSTDS)
            ProgressBar1.PerformStep()
            intEE_Upload = 5
            Timer2.Start()
        ElseIf intEE_Upload = 5 Then
            ' Writes the rescaling counter shown in row 7 plus one; labels(7) must hold a number
            ' for CInt to succeed.
            SendComandToTxQueue("mw,78," & CStr(CInt(labels(7).Text) + 1))
            ProgressBar1.PerformStep()
            intEE_Upload = 6
            Timer2.Start()
        ElseIf intEE_Upload = 6 Then
            ' Cell 111 is the same cell UpdateParameters reads first.
            SendComandToTxQueue("mw,111," & CStr(cmbFluid.SelectedIndex))
            ProgressBar1.PerformStep()
            intEE_Upload = 7
            Timer2.Start()
        ElseIf intEE_Upload = 7 Then
            ' Counts go to the odd cells 109, 107 … 79 as MgtCFValue(0..15). After 79, EEMemInd is
            ' 77, and the pass switches to the percents starting at 110.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & CType((MgtCFValue(Arr_Ind)), String))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2 : Arr_Ind = Arr_Ind + 1
            If EEMemInd < 79 Then
                intEE_Upload = 8 : Arr_Ind = 0 : EEMemInd = 110
            End If
            Timer2.Start()
        Else
            ' Percents go to the even cells 110, 108 … 80 as MgtPFS(0..15). After 80, EEMemInd is
            ' 78 and the upload ends.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & CType((MgtPFS(Arr_Ind)), String))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2 : Arr_Ind = Arr_Ind + 1
            If EEMemInd < 80 Then
                btnCancel.Enabled = True
                Timer2.Enabled = False : ProgressBar1.Visible = False : intEE_Upload = 0
                ' Me.Close below raises FormClosing, which queues the exit commands once more.
                SendComandToTxQueue("write,9,0")
                SendComandToTxQueue("mr,20")
                MessageBox.Show("Device Main Gas Calibration Table has been Saved." & vbCrLf & _
                                "Click [OK] to continue.", "MGT Rescaling Monitor:")
                Me.Close()
            Else
                Timer2.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the permitted range only when a different fluid is committed.
    ''' </summary>
    Private Sub cmbFluid_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFluid.SelectionChangeCommitted
        If cmbFluid.SelectedIndex = FluidIndexHold Then Exit Sub
        ' Indexes 6 and above are reserved entries that OOB17Kfactors has no row for, so the
        ' selection reverts. On a first commit this restores -1 and clears the selection.
        If cmbFluid.SelectedIndex >= 6 Then cmbFluid.SelectedIndex = FluidIndexHold : Exit Sub
        FluidIndexHold = cmbFluid.SelectedIndex
        btnRescale.Enabled = True
        ' For example, with lblNomFSR 10 and fluid index 1 in block 0, the maximum is 10 * 0.9968
        ' = 9.968 and the minimum is 10 * 0.25 * 0.9968 = 2.492.
        ActualFluidMaxFlow = Val(lblNomFSR.Text) * OOB17Kfactors(ModFSIndex, FluidIndexHold, 15)
        ActualFluidMinFlow = Val(lblNomFSR.Text) * 0.25 * OOB17Kfactors(ModFSIndex, FluidIndexHold, 2)
        lblMaxPosible.Text = Format(ActualFluidMaxFlow, "#0.####0")
        lblMinPosible.Text = Format(ActualFluidMinFlow, "#0.####0")
        ' A typed value outside the new range is clamped to its nearer end and stored as
        ' ActualFluid_FS_Flow; btnRescale checks the range again anyway.
        If Val(txtFSRange.Text) > ActualFluidMaxFlow Then
            txtFSRange.Text = Format(ActualFluidMaxFlow, "#0.####0") : ActualFluid_FS_Flow = ActualFluidMaxFlow
        End If
        If Val(txtFSRange.Text) < ActualFluidMinFlow Then
            txtFSRange.Text = Format(ActualFluidMinFlow, "#0.####0") : ActualFluid_FS_Flow = ActualFluidMinFlow
        End If
    End Sub

End Class
