Module ModBus

    ' Module used to contain various constants, variables, and subs / functions used when performing ModBus communictaions.

    Friend Const ModuleName As String = "ModBus"

    ''' <summary>
    ''' The communications library used by the IMV Utility supports both the Modbus protocol
    ''' and a PLC communication protocol. The following (*_PROTOCOL) variables / constants
    ''' are used to designate between the modbus and the PLC communication protocols.
    ''' </summary>
    Friend Const MODBUS_PROTOCOL As Short = 0


#Region " Modbus Commands: "

    ' Constants which designate ModBus function commands.

    Friend Const READ_MULTIPLE As Short = 0
    Friend Const WRITE_SINGLE As Short = 1
    Friend Const WRITE_MULTIPLE As Short = 2
    Friend Const LOOP_BACK As Short = 3
    Friend Const MESSAGE_RECEIVED As Short = 0          ' Used when denoting a message received from or sent to the device.
    Friend Const MESSAGE_SENT As Short = 1
    Friend Const DECIMAL_DATA_FORMAT As Short = 0       ' Constants for data formatting used in conjunction with converting / 
    Friend Const HEX_DATA_FORMAT As Short = 1           ' formatting data for display. Used to denote the desired data display format.
    Friend Const RAW_DATA_FORMAT As Short = 2
    Friend Const RIGHT_BUTTON As Short = 2
    ''' <summary>
    ''' This ends the value list passed to build_modbus_message, so -30000 itself can never be sent
    ''' as a data value.
    ''' </summary>
    Friend Const END_OF_DATA_VALUES As Integer = -30000
    Friend Const MAX_COMMS_TIMOUT_TIME As Integer = 2000 ' Special value used by the communications library to specify the timeout.

    ' CRC bytes of the last message processed by calculate_crc.
    Private crc_lo As Integer
    ''' <summary>
    ''' These are written only by calculate_crc and read afterwards by the build and parse routines,
    ''' so any other calculate_crc call made in between replaces them.
    ''' </summary>
    Private crc_hi As Integer

    ' Padding directions used by pad_string.
    Friend Const PAD_LEFT As Short = 0
    Friend Const PAD_RIGHT As Short = 1

    ' Default register value and result codes stored in the read_data_reg array.
    Friend Const DEFAULT_REGISTER_VALUE As Integer = 31000
    ''' <summary>
    ''' These codes are written to read_data_reg(1) in place of a register value.
    ''' </summary>
    Friend Const EXCEPTION_RESPONSE_ERROR As Integer = -32000
    Friend Const CHARACTER_COUNT_ERROR As Integer = -32100
    Friend Const CRC_ERROR As Integer = -32200

    ' ModBus registers / ranges used by the IMV:
    Friend read_data_reg(65) As Short


#End Region


    ''' <summary>
    ''' This fills read_data_reg from slot 1 upward and returns a short display string. A
    ''' sent_or_received of 0 computes and checks the CRC, and any other value reuses crc_lo and
    ''' crc_hi.
    ''' </summary>
    Public Function convert_modbus_data(ByVal sent_or_received As Integer, ByVal data_string As String) As String
        ' Function used to parse a modbus formatted data_string into readable values which are stored in the 
        ' read_data_reg array for analysis and later use. Once parsed the data values are then returned as a string.

        ' Modbus messages can be parsed in two different formats:  message sent, or message received. The parsing format
        ' of each is slightly different given that the original message sent is no longer available so it is infered based
        ' on content of the message.
        ' When asking for read registers it is not possible to flag the register so as to ensure the number of data
        ' values returned can be stored in the correct location within the property storage arrays. (Unlike other modbus
        ' property returns when the data is actually the property itself (ie device address and the returned address
        ' represents the same property); read register requests return multiple data values in response to a single 
        ' property (data declaraito), and there is no inherent information in the recieved message which designates
        ' the content of the message.

        ' The sent_or_received is used to designate the type of varaible processing to use in interputing the data. It is
        ' one of two values: 0 = message sent; 1 = message recieved. 

        ' check for falsely negative value. When the high bytes are calcualated it is
        ' possible to get values GT 32767 which need to converted to a negative number.

        ' local variables - 
        Dim crc_string As String = ""
        Dim return_value, error_flag As Integer
        Dim storage_register As Integer
        Dim value_read_string, byte1_string, byte2_string As String
        Dim crc_calc_high, crc_calc_low As Integer
        Dim datavalue_high, datavalue_low As UShort
        Dim j, l, q As Int32
        Dim modbus_value_string As String = ""

        ' general case setup
        return_value = 6

        Dim ds_length, start_location, end_location As Integer
        ds_length = Len(data_string)

        ' The shortest Modbus frame, an exception reply, is 5 bytes: address, function, code and
        ' two CRC bytes. On this exit only slot 1 is written, and the other slots keep the values
        ' of the previous call.
        If ds_length < 5 Then
            read_data_reg(1) = CHARACTER_COUNT_ERROR
            convert_modbus_data = "No Response"
            Exit Function
        Else
            ' set the default storage value (for missing multiple read values)                    
            For l = 0 To 65
                ' All 66 slots are reset so that a shorter message does not leave values from an
                ' earlier one; a slot still at 31000 was not filled.
                read_data_reg(l) = DEFAULT_REGISTER_VALUE
            Next
            ' interpret the data and update the read_data array.
            error_flag = 0
            ' assumes that the first two value are address and function. But, this may be false in the case
            ' of an error value.
            byte1_string = Trim(Str(Asc(Mid(data_string, 1, 1)))) & " "
            byte2_string = Trim(Str(Asc(Mid(data_string, 2, 1))))
            value_read_string = byte1_string & byte2_string & " "
            ' Bit 7 of the function byte marks an exception reply; for example, 0x83 = 131 answers
            ' function 3.
            If (CLng(byte2_string) And 128) = 128 Then
                modbus_value_string = byte2_string & " "
                return_value = 5
            End If
            ' if the message has is a message sent, the CRC values still need to be calculated. If the message
            ' has been parsed previously the crc values are avalible in the crc_hi and crc_lo variables.
            If sent_or_received = 0 Then
                ' The length is at least 5 here, so dropping the two trailing CRC bytes always
                ' leaves at least 3 characters to checksum.
                crc_string = Left(data_string, Len(data_string) - 2)
                calculate_crc(crc_string)
                ' overwrite the data string so as to only hold the CRC values
                crc_string = Right(data_string, 2)
                ' The frame carries the CRC low byte first, then the high byte.
                crc_calc_low = Asc(Left(crc_string, 1))
                crc_calc_high = Asc(Right(crc_string, 1))
            Else
                ' For a received message the compared values are taken from crc_lo and crc_hi
                ' themselves, so the CRC test below only finds a mismatch when sent_or_received is
                ' 0.
                crc_calc_low = crc_lo
                crc_calc_high = crc_hi
            End If
            ' test for crc error
            If crc_lo <> crc_calc_low Or crc_hi <> crc_calc_high Then
                read_data_reg(1) = CRC_ERROR
                storage_register = Asc(Mid(data_string, 3, 1))
                value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                ' Bytes 4 and 5 are read as one word, high byte first, for display only. In a
                ' 5-byte frame these are the two CRC bytes.
                crc_calc_high = Asc(Mid(data_string, 4, 1))
                crc_calc_high = crc_calc_high * 256
                crc_calc_low = Asc(Mid(data_string, 5, 1))
                crc_string = Trim(Str(crc_calc_high + crc_calc_low))
                value_read_string = value_read_string & crc_string & " "
                ' note: the CRC error is in addition to any other error values which may have been returned.
                modbus_value_string = "CRC ERROR"
            ElseIf (Val(byte2_string) And 128) = 128 Then
                ' indicator of a error code with an actual error in place.
                ' this will be interpreted in the msgbox value
                error_flag = -1           ' flag the message as an error
                storage_register = Asc(Mid(data_string, 3, 1))
                read_data_reg(1) = CShort(storage_register)
                value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                modbus_value_string = modbus_value_string & Trim(Str(storage_register)) & " "
                crc_calc_high = Asc(Mid(data_string, 4, 1))
                crc_calc_high = crc_calc_high * 256
                crc_calc_low = Asc(Mid(data_string, 5, 1))
                crc_string = Trim(Str(crc_calc_high + crc_calc_low))
                value_read_string = value_read_string & crc_string & " "
                ' For example, function 131 with exception code 2 returns "Ex.Error:131 2 ".
                modbus_value_string = "Ex.Error:" & modbus_value_string
            Else
                ' function is normal, needs to be interpreted.
                ' separate the function variable based on the modbus function

                Select Case byte2_string  ' built off of function code not command
                    ' The cases match the decimal text of the function byte, so the values are
                    ' written as "3", not "03".
                    Case "3", "4"
                        ' read register commands
                        If sent_or_received = 0 Then
                            ' message sent
                            ' calculate read register value from register address and registr length
                            storage_register = Asc(Mid(data_string, 3, 1))
                            value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                            ' Byte 3 is taken as a byte count, and the frame must be exactly count
                            ' + 5 long (address, function, count, data, two CRC bytes). For
                            ' example, a count of 4 needs 9 characters, with data starting at byte
                            ' 4.
                            start_location = 4
                            end_location = storage_register + 5
                        Else
                            ' message received
                            start_location = 3
                            ' Received replies are accepted only at exactly 8 characters, so the
                            ' words read are at bytes 3-4, 5-6 and 7-8.
                            end_location = 8        ' fixed length of returned value data str length
                        End If
                        If ds_length <> end_location Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else

                            ' The loop runs through byte pairs up to the end of the frame, so the
                            ' last pair read is the CRC. It lands in read_data_reg and
                            ' value_read_string, but the l < end_location - 2 test keeps it out of
                            ' the returned string.
                            q = 1   ' q is the read_data_array counter. it is incremented for every modbus register value regardless of
                            ' the register size.
                            For l = start_location To end_location Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256           ' shift shift the high value 8 bits
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                ' checking for readings greater than 32767 (nov values)
                                j = datavalue_high + datavalue_low
                                ' work done using unsigned and 32 bit values to allow higher values to be calculated
                                ' converted back to INT16 at assignments

                                If j > 32767 Then
                                    ' This is the 16-bit two's complement: 0xFC18 = 64536 becomes
                                    ' 64536 - 65536 = -1000.
                                    crc_string = Trim(Str(j))
                                    If q <= UBound(read_data_reg) Then read_data_reg(q) = j - 65536
                                    If sent_or_received = 0 Then
                                        ' logic below to prevent the unintended rounding
                                        If l < end_location - 1 Then
                                            crc_string = Trim(Str(j - 65536))
                                        End If
                                    End If
                                Else
                                    crc_string = Trim(Str(datavalue_high + datavalue_low))
                                    If q <= UBound(read_data_reg) Then read_data_reg(q) = CShort(Val(crc_string))

                                End If
                                If l < end_location - 2 Then
                                    modbus_value_string = modbus_value_string & crc_string & " "
                                End If
                                value_read_string = value_read_string & crc_string & " "
                                q = q + 1
                            Next
                        End If

                    Case "6"
                        ' write single register
                        If ds_length <> 8 Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            ' The frame is address, function, register (bytes 3-4), value (5-6)
                            ' and CRC (7-8), so l takes 5 and 7.
                            For l = 5 To 8 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256  ' shift high byte 8 places
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                ' checking for readings greater than 32767 (nov values)
                                j = datavalue_high + datavalue_low
                                crc_string = Trim(Str(j))

                                If l = 5 Then       ' data value is located in the second set or two data bytes (5 & 6)
                                    If j > 32767 Then
                                        crc_string = Trim(j - 65536)

                                    End If
                                End If
                                ' return_value is always 6 on this path, so only the pair at l = 5
                                ' (the written value) reaches the returned string.
                                If l < return_value Then
                                    modbus_value_string = modbus_value_string & crc_string & " "
                                End If
                                value_read_string = value_read_string & crc_string & " "

                            Next
                        End If

                    Case "8"
                        ' loop back test
                        If ds_length <> 6 Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            ' Exactly 6 characters are accepted here, and the words at bytes 3-4
                            ' and 5-6 are shown.
                            For l = 3 To 6 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                value_read_string = value_read_string & crc_string & " "
                                ' The returned string becomes the full display string, including
                                ' address and function.
                                modbus_value_string = value_read_string
                            Next
                        End If
                    Case "16"
                        ' write multiple registers
                        If sent_or_received = 0 Then
                            ' message sent 
                            start_location = 3
                            ' Exactly 8 characters are required here, and the loop reads the words
                            ' at bytes 3, 5 and 7.
                            end_location = 8        ' contains only the adress location and number of bytes

                        Else
                            ' message received, calculate base_string
                            If ds_length < 7 Then
                                ' Byte 7, the byte count, is read next, so at least 7 characters
                                ' must be present.
                                read_data_reg(1) = CHARACTER_COUNT_ERROR
                                Exit Select
                            End If
                            For l = 3 To 6 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                value_read_string = value_read_string & crc_string & " "
                            Next
                            storage_register = Asc(Mid(data_string, 7, 1))
                            value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                            modbus_value_string = modbus_value_string & Trim(Str(storage_register)) & " "
                            start_location = 8
                            ' The frame is 7 header bytes, then count data bytes, then 2 CRC
                            ' bytes. For example, a count of 4 gives 13 characters, with data
                            ' words at 8-9 and 10-11 and the CRC at 12-13.
                            end_location = 9 + storage_register
                        End If
                        If ds_length <> end_location Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            For l = start_location To end_location Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                ' Only the first data word (bytes 8-9) of a received message is
                                ' shown as signed; the later words stay unsigned.
                                If l = 8 Then       ' data value is located in the third set or two data bytes (8 & 9)
                                    If Val(crc_string) > 32767 Then
                                        If sent_or_received = 1 Then
                                            crc_string = Trim(Str(Val(crc_string) - 65536))
                                        End If
                                    End If
                                End If
                                value_read_string = value_read_string & crc_string & " "
                                ' The returned string is replaced by the full display string on
                                ' every pass, so it ends up holding all fields including the CRC
                                ' word.
                                modbus_value_string = value_read_string
                            Next


                        End If
                    ' Other function codes return an empty string and leave every slot at 31000.
                    Case Else
                        ' unsupported function code.
                End Select
            End If
        End If
        convert_modbus_data = modbus_value_string
    End Function

    ''' <summary>
    ''' This returns either a complete frame with its CRC or one of the "Bad ..." texts, so callers
    ''' must tell them apart before sending. value(0) is ignored. Values are read from value(1)
    ''' until END_OF_DATA_VALUES, which must be present in the array or the index runs past its end.
    ''' </summary>
    Public Function build_modbus_message(ByVal command_type As Integer, ByVal addres As Integer, ByVal registerr As Short, ByVal value() As Short) As String
        ' Functiion used to build a modbus message string from the address, command_type, register and
        ' value arguments.

        ' Modbus message format (without CRC):
        ' @addres + @command_type + @x1 @x2 + @y1 @y2 + @z1 @z2 
        ' If additional values are provided, each can be added individually, where the value is equal
        ' to z3, then z4, then z 5, etc.

        '       @addres =       The modbus address of the device (0 - 247).
        '       @command_type = Modbus function code (3, 4, 6, 8 or 16).
        '       @x1 =   The high byte of the register start value. Calculated via integer of the register / 256
        '       @x2 =   The low byte of the register start value. Calculated by register - (@x1 * 256)
        '       @y1/2 = The high and low bytes of the data values, starting at value(1).
        '               The values are calcualted as:
        '                       @y1 & @y2 = value / 256 and value - (@y1 * 256),respectively. 
        '               For values which are negative signed values (ie -1000 or -32000), the value to be entered
        '               is the complement of the value (ie 65536 + the negative value.) 
        '       @z1/2 = crc low and crc high values, based on the rest of the message. (see calculate_crc procedure)


        ' The end of the list value for the data values must be entered as = END_OF_DATA_VALUES.

        ' n is used to build the data values part of the message (@y1 @y2 ...).

        Dim data_string As String
        Dim first_byte, second_byte, third_byte, forth_byte As Integer
        Dim value_high, value_low, datavalue_high, datavalue_low As Short
        Dim n As String
        Dim word_value As Integer
        Dim p, addressx As Integer
        Dim register As Short


        ' verify the command type
        Select Case command_type
            Case 3, 4, 6, 8, 16
                ' do nothing, supported modbus function
            Case Else
                build_modbus_message = "Bad COMMAND TYPE selected."
                Exit Function
        End Select

        ' verify as much of the submitted data as possible to insure that it is as close to
        ' modbus normal as possible
        addressx = addres       ' check degree of modification while still ints
        If addressx >= 0 AndAlso addressx <= 247 Then
            ' do nothing, correct form
        Else
            build_modbus_message = "Bad ADDRESS entered."
            Exit Function
        End If
        register = registerr    ' verify register
        If register >= 0 AndAlso register <= 32767 Then
            ' do nothing, correct form
        Else
            build_modbus_message = "Bad REGISTER entered."
            Exit Function
        End If

        ' performed manually so as to give a higher degree of customization to the register values
        ' register value
        value_high = CShort(registerr \ 256)
        ' special integer division, to filter out the decimal place.
        value_low = CShort(registerr - (value_high * 256))
        ' The register is split into big-endian bytes: 300 gives a high byte of 1 and a low byte
        ' of 44 (1 * 256 + 44).
        first_byte = value_high
        second_byte = value_low

        ' creating the modbus write datavalue array
        p = 1    ' the data values start at the second entry of the value array

        n = ""    ' reset the data value section.

        Do While value(p) <> END_OF_DATA_VALUES
            ' verify that the value at location p meets the WORD_VALUE range requirements
            If value(p) >= -32768 AndAlso value(p) <= 32767 Then
                ' do nothing, meets form reqirements
            Else
                build_modbus_message = "Bad DATA VALUE entered."
                Exit Function

            End If

            ' test for negative value and conver to UINT16 value if nessary
            word_value = value(p)
            ' Negative values are sent as their 16-bit two's complement, so -1000 becomes 64536.
            If word_value < 0 Then
                word_value = 65536 + word_value
            End If

            ' 64536 \ 256 = 252 and 64536 - 252 * 256 = 24, so -1000 goes out as bytes 252, 24.
            datavalue_high = CShort(word_value \ 256)
            ' special integer division, eliminates the decimal places
            datavalue_low = CShort(word_value - (datavalue_high * 256))
            third_byte = datavalue_high
            forth_byte = datavalue_low
            ' build the extra data part of the message

            ' the data is added high byte first, then the low byte

            n = n & Chr(third_byte) & Chr(forth_byte)
            p = p + 1

        Loop
        ' after the loop p points at the END_OF_DATA_VALUES entry, so p - 1 is the number of data values
        p = p - 1

        ' creating the base string which contains the address, command type and register values
        data_string = Chr(addres) & Chr(command_type)
        ' Function 8 carries no register bytes; its data words follow the function byte directly.
        If command_type <> 8 Then
            data_string = data_string & Chr(first_byte) & Chr(second_byte)
        End If

        ' if the modbus message is a write multiple command, the number of registers (as a word)
        ' and the number of bytes need to be added
        If command_type = 16 Then
            ' Write-multiple adds the register count as a word with a zero high byte, followed by
            ' the byte count, so three values give 0, 3, 6. The byte count fits one byte only up
            ' to 127 values.
            data_string = data_string & Chr(0) & Chr(p) & Chr(p * 2)
        End If

        ' add latest additonal data, to the previously created base_string
        data_string = data_string & n


        ' calculate the crc and add the assocaited bytes to the message
        ' the low byte is put in first, then the high byte.

        calculate_crc(data_string)
        ' The CRC covers every byte before it and is appended low byte first.
        build_modbus_message = data_string & Chr(crc_lo) & Chr(crc_hi)


    End Function

    ''' <summary>
    ''' Calculates the crc of the message and stores its high and low bytes in crc_hi and crc_lo.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Public Sub calculate_crc(ByVal message As String)

        Dim i, j As Integer
        Dim crc_number, crc_high, crc_low As Long

        ' reset the crc_numbers
        crc_number = 65535
        ' This is the Modbus CRC-16, starting at 0xFFFF with the reflected polynomial 0xA001. For
        ' example, bytes 1, 3, 0, 0, 0, 1 give 0x0A84, so crc_lo is 132 and crc_hi is 10. An empty
        ' message leaves 0xFFFF, so both bytes are 255.
        For i = 1 To Len(message)
            crc_number = crc_number Xor Asc(Mid(message, i, 1))
            For j = 1 To 8
                If crc_number And 1 Then
                    ' Integer division by 2 of this non-negative Long is a one-bit right shift.
                    crc_number = crc_number \ 2
                    crc_number = crc_number Xor &HA001
                Else
                    crc_number = crc_number \ 2
                End If
            Next
        Next
        ' keep only the low 16 bits
        crc_number = crc_number And &HFFFF
        ' pull the high and low bytes of the crc value
        crc_high = crc_number \ 256
        crc_low = crc_number - (crc_high * 256)

        ' crc_lo is the byte sent first in a frame and crc_hi the byte sent second.
        crc_hi = CInt(crc_high)
        crc_lo = CInt(crc_low)

    End Sub

    ''' <summary>
    ''' This matches convert_modbus_data, but it returns every parsed field, including address,
    ''' function and the CRC word, and stores an exception as a code below -32000.
    ''' </summary>
    Public Function convert_modbus_data_to_decimal(ByVal sent_or_received As Integer, ByVal data_string As String) As String
        ' Function used to parse a modbus formatted data_string into readable values which are stored in the 
        ' read_data_reg array for analysis and later use. Once parsed the data values are then returned as a string.

        ' Modbus messages can be parsed in two different formats:  message sent, or message received. The parsing format
        ' of each is slightly different given that the original message sent is no longer available so it is infered based
        ' on content of the message.
        ' When asking for read registers it is not possible to flag the register so as to ensure the number of data
        ' values returned can be stored in the correct location within the property storage arrays. (Unlike other modbus
        ' property returns when the data is actually the property itself (ie device address and the returned address
        ' represents the same property); read register requests return multiple data values in response to a single 
        ' property (data declaraito), and there is no inherent information in the recieved message which designates
        ' the content of the message.

        ' The sent_or_received is used to designate the type of varaible processing to use in interputing the data. It is
        ' one of two values: 0 = message sent; 1 = message recieved. 

        ' check for falsely negative value. When the high bytes are calcualated it is
        ' possible to get values GT 32767 which need to converted to a negative number.

        ' If a modbus exception code is returned, the code is subtracted from the 
        ' base modbus error code (-32000) and stored as read_data_reg[1]

        ' local variables - 
        Dim crc_string, value_read_string, byte1_string, byte2_string As String
        Dim return_value As Integer
        Dim storage_register As Integer
        Dim crc_calc_high, crc_calc_low As Integer
        Dim datavalue_high, datavalue_low As UShort
        Dim l, m As Int32

        Dim ds_length, start_location, end_location As Integer
        ds_length = Len(data_string)

        ' Unlike convert_modbus_data, a short input is returned unchanged rather than as "No
        ' Response".
        If ds_length < 5 Then
            read_data_reg(1) = CHARACTER_COUNT_ERROR
            convert_modbus_data_to_decimal = data_string
            Exit Function
        Else
            ' set the default storage value (for missing multiple read values)                    
            For l = 0 To 65
                ' All 66 slots are reset so that a shorter message does not leave values from an
                ' earlier parse.
                read_data_reg(l) = DEFAULT_REGISTER_VALUE
            Next
            ' interpret the data and update the read_data array.
            return_value = 0
            ' assumes that the first two value are address and function. But, this may be false in the case
            ' of an error value.
            byte1_string = Trim(Str(Asc(Mid(data_string, 1, 1)))) & " "
            byte2_string = Trim(Str(Asc(Mid(data_string, 2, 1))))
            value_read_string = byte1_string & byte2_string & " "

            ' if the message has is a message sent, the CRC values still need to be calculated. If the message
            ' has been parsed previously the crc values are avalible in the crc_hi and crc_lo variables.
            If sent_or_received = 0 Then
                crc_string = Left(data_string, Len(data_string) - 2)
                calculate_crc(crc_string)
                ' overwrite the data string so as to only hold the CRC values
                crc_string = Right(data_string, 2)
                crc_calc_low = Asc(Left(crc_string, 1))
                crc_calc_high = Asc(Right(crc_string, 1))
            Else
                crc_calc_low = crc_lo
                crc_calc_high = crc_hi
            End If

            ' convert the data
            ' test for crc error
            If crc_lo <> crc_calc_low Or crc_hi <> crc_calc_high Then
                ' On a CRC mismatch the returned string holds only the address and function.
                read_data_reg(1) = CRC_ERROR

            ElseIf (Val(byte2_string) And 128) = 128 Then
                return_value = -1           ' flag the return value as negative
                storage_register = Asc(Mid(data_string, 3, 1))
                ' For example, exception code 2 is stored and shown as -32000 - 2 = -32002.
                read_data_reg(1) = CShort(EXCEPTION_RESPONSE_ERROR - storage_register)
                value_read_string = value_read_string & Trim(Str(EXCEPTION_RESPONSE_ERROR - storage_register)) & " "
                crc_calc_high = Asc(Mid(data_string, 4, 1))
                crc_calc_high = crc_calc_high * 256
                crc_calc_low = Asc(Mid(data_string, 5, 1))
                crc_string = Trim(Str(crc_calc_high + crc_calc_low))
                value_read_string = value_read_string & crc_string & " "
            Else
                ' function is normal, needs to be interpreted.
                ' separate the function variable based on the modbus function

                Select Case byte2_string
                    Case "3", "4"
                        'WORD DEVICE REGISTER (16 BIT INDIRECT READ VALUE


                        If sent_or_received = 0 Then
                            ' message sent
                            ' calculate read register value from register address and registr length
                            storage_register = Asc(Mid(data_string, 3, 1))
                            value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                            start_location = 4
                            end_location = storage_register + 5
                        Else
                            ' message received
                            start_location = 3
                            end_location = 8        ' fixed length of returned value data str length

                        End If
                        ' The length rule is the same as in convert_modbus_data: byte count + 5
                        ' for a sent message, exactly 8 for a received one.
                        If ds_length <> end_location Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            m = 1   ' m is the read_data_array counter. it is incremented for every modbus register value regardless of
                            ' the register size.
                            For l = start_location To end_location Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256           ' shift shift the high value 8 bits
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                ' checking for readings greater than 32767 (nov values)
                                If Val(crc_string) > 32767 Then
                                    read_data_reg(m) = CShort(Val(crc_string) - 65536)
                                    If sent_or_received = 0 Then
                                        ' logic below to prevent the unintended rounding
                                        If l < end_location - 1 Then
                                            crc_string = Trim(Str(read_data_reg(m)))
                                        End If
                                    End If
                                Else
                                    read_data_reg(m) = CShort(Val(crc_string))
                                End If
                                value_read_string = value_read_string & crc_string & " "
                                m = m + 1
                            Next
                        End If

                    Case "6"
                        ' WORD SINGLE VALUE
                        If ds_length <> 8 Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            ' l takes 3, 5 and 7, covering the register, value and CRC words. Only
                            ' the value at bytes 5-6 is converted to signed.
                            For l = 3 To 8 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256  ' shift high byte 8 places
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                ' checking for readings greater than 32767 (nov values)
                                If l = 5 Then
                                    If Val(crc_string) > 32767 Then
                                        crc_string = Trim(Str(Val(crc_string) - 65536))

                                    End If
                                End If
                                value_read_string = value_read_string & crc_string & " "


                            Next
                        End If

                    Case "8"
                        ' loop back setup
                        If ds_length <> 6 Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            For l = 3 To 6 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                value_read_string = value_read_string & crc_string & " "
                            Next
                        End If
                    Case "16"
                        ' PADDED WORD SINGLE VALUE.
                        ' write multiple registers
                        ' setup the start and end location of the data values based on whether the message was 
                        ' sent or received
                        If sent_or_received = 0 Then
                            ' message sent 
                            start_location = 3
                            end_location = 8        ' contains only the adress location and number of bytes

                        Else
                            ' message received, calculate base_string
                            If ds_length < 7 Then
                                read_data_reg(1) = CHARACTER_COUNT_ERROR
                                Exit Select
                            End If
                            For l = 3 To 6 Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                value_read_string = value_read_string & crc_string & " "
                            Next
                            storage_register = Asc(Mid(data_string, 7, 1))
                            value_read_string = value_read_string & Trim(Str(storage_register)) & " "
                            start_location = 8
                            end_location = 9 + storage_register
                        End If
                        If ds_length <> end_location Then
                            read_data_reg(1) = CHARACTER_COUNT_ERROR
                        Else
                            For l = start_location To end_location Step 2
                                datavalue_high = Asc(Mid(data_string, l, 1))
                                datavalue_high = datavalue_high * 256
                                datavalue_low = Asc(Mid(data_string, l + 1, 1))
                                crc_string = Trim(Str(datavalue_high + datavalue_low))
                                If l = 8 Then
                                    If Val(crc_string) > 32767 Then
                                        If sent_or_received = 1 Then
                                            crc_string = Trim(Str(Val(crc_string) - 65536))
                                        End If
                                    End If
                                End If

                                value_read_string = value_read_string & crc_string & " "


                            Next


                        End If
                    Case Else
                        ' unsupported function code.
                End Select
            End If
        End If

        ' Unlike convert_modbus_data, the returned text includes the CRC word of the frame.
        convert_modbus_data_to_decimal = value_read_string


    End Function

    Public Function pad_string(ByVal data_string As String, ByVal pad_char As String, ByVal string_length As Integer, ByVal left_right As Integer) As String
        ' Function to pad a string with pad characters to the length designated by string_length variable.
        '       data_string:        String to be padded.
        '       pad_char:           Character to be used for padding.
        '       string_length:      Total length the final string should equal after padding.
        '       left_right:         PAD_LEFT or PAD_RIGHT.

        ' Output data_string:       The data_string which has been padded with the apropriate number of padding
        '                           characters to reach string_length in total length.


        Dim return_string As String = ""

        ' A left_right other than PAD_LEFT or PAD_RIGHT returns an empty string.
        Select Case left_right
            Case PAD_LEFT
                ' String.PadLeft never shortens, so a string already string_length or longer comes
                ' back as is, and a negative string_length throws ArgumentOutOfRangeException.
                ' Only the first character of pad_char is used.
                return_string = data_string.PadLeft(string_length, CChar(pad_char))
            Case PAD_RIGHT
                return_string = data_string.PadRight(string_length, CChar(pad_char))

        End Select
        Return return_string
    End Function

End Module
