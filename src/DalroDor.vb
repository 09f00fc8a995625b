''' <summary>
''' A form that talks to a USB serial device through the D2XX calls: on load it lists attached
''' devices, and picking an entry stores that device's serial number for both button handlers.
''' SetUSB builds a bit mask from the checked items and sends it as an "r" command. ReadUSB sends
''' "i0" or "s0", turns the decimal reply into eight LED colours, one bit each. Both buttons run the
''' same sequence: open by serial, reset, purge, set 9600 baud with 8 data bits, 1 stop bit, no
''' parity and no flow control, write, wait, read, close. Status, handle, serial number and queue
''' count live in shared FT_ variables rather than locals, so Load must have stored a serial number
''' first.
''' </summary>
Public Class DalroDor

    Private Sub SetUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetUSB.Click

        Dim BytesWritten As Integer
        Dim NumBytesRead As Integer
        Dim Index As Integer
        ' Starts at zero so that with nothing checked the command sent is "r0".
        Dim Value As Integer = 0

        ' Open USB Port using the serial number saved.
        FT_Status = FT_OpenBySerialNumber(FT_Serial_Number, 1, FT_Handle)
        ' Only an open failure shows a message; every later failure returns silently.
        If (FT_Status <> FT_OK) Then
            MsgBox("Failed to open device.")
            Exit Sub
        End If

        ' Reset USB device
        FT_Status = FT_ResetDevice(FT_Handle)
        ' From here on each failure closes the handle before returning, so the device is not left
        ' open after the click.
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
           Exit Sub
        End If

        ' Purge USB receive and transmit buffers.
        FT_Status = FT_Purge(FT_Handle, 3)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Set USB baud rate to 9600.
        FT_Status = FT_SetBaudRate(FT_Handle, 9600)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Setup data characteristic.
        FT_Status = FT_SetDataCharacteristics(FT_Handle, FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Set flow control: Disable Flow Control, Xon(0x11)/Xoff(0x13) Character = 0.
        FT_Status = FT_SetFlowControl(FT_Handle, FT_FLOW_NONE, 0, 0)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Process of the bits to send to the relays ) 1 2 4 8 16 32 64 128
        For Each Index In SetBits.CheckedIndices
            ' Each checked index k adds bit k; for example, checking indices 0, 2 and 7 gives 1 +
            ' 4 + 128 = 133.
            Value = Value + (2 ^ Index)
        Next

        ' Send Data
        Dim ToSend As String : ToSend = "r" + Trim(Str(Value)) + vbCr
        FT_Status = FT_Write_String(FT_Handle, ToSend, Len(ToSend), BytesWritten)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Sleep for 100 milliseconds so all data will be sent.
        Sleep(100)

        ' Check the receive buffer.
        FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' The buffer is one character longer than the queued byte count, so the read of
        ' FT_RxQ_Bytes characters fits.
        Dim RXBUFF As String : RXBUFF = Space(FT_RxQ_Bytes + 1)
        FT_Status = FT_Read_String(FT_Handle, RXBUFF, FT_RxQ_Bytes, NumBytesRead)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Close USB Port
        FT_Status = FT_Close(FT_Handle)
        If (FT_Status <> FT_OK) Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills DeviceList with one "description serial" entry per attached device, then selects the
    ''' first entry.
    ''' </summary>
    Private Sub DalroDor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim Num As Integer
        Dim Cntr As Integer
        Dim TempBuff As String
        Dim DeviceNames As String = vbNullChar

        ' &H80000000 asks the D2XX list call for the device count only.
        FT_Status = FT_GetNumberOfDevices(Num, DeviceNames, &H80000000)
        If (FT_Status <> FT_OK) Then
            Exit Sub
        End If

        ' With no devices the list is not cleared and nothing is selected, so FT_Serial_Number
        ' keeps whatever value it had.
        If (Num = 0) Then
            MsgBox("No Device Connected", vbCritical)
            Exit Sub
        End If

        ' Clear and Rebuild Device List
        DeviceList.Items.Clear()

        ' We will now Group the Devices and Get the Serial Number and Description to Display
        For Cntr = 0 To Num - 1
            ' The first query per device fills a 16-character buffer that is kept as the serial
            ' number, and the second fills a 64-character buffer kept as the description.
            TempBuff = Space(16)
            FT_Status = FT_GetDeviceString(Cntr, TempBuff, &H40000001)
            If (FT_Status <> FT_OK) Then
                ' Leaving here keeps the entries added so far but skips the selection at the end.
                Exit Sub
            End If

            ' The returned text ends at the first null character, so only the part before it is
            ' kept.
            FT_Serial_Number = Microsoft.VisualBasic.Left(TempBuff, InStr(1, TempBuff, vbNullChar) - 1)

            TempBuff = Space(64)
            FT_Status = FT_GetDeviceString(Cntr, TempBuff, &H40000002)
            If (FT_Status <> FT_OK) Then
                Exit Sub
            End If

            FT_Description = Microsoft.VisualBasic.Left(TempBuff, InStr(1, TempBuff, vbNullChar) - 1)

            ' Place the Device Information in the List as Device Description & Serial Number
            DeviceList.Items.Add(FT_Description + " " + FT_Serial_Number)
        Next Cntr

        ' After Clear the index is -1, so setting 0 raises SelectedIndexChanged, which resets
        ' FT_Serial_Number to the first device instead of the last one the loop stored.
        DeviceList.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Splits at the last space because the serial is appended after the description, which may
    ''' itself contain spaces; for example "Board A X1" gives description "Board A" and serial "X1".
    ''' </summary>
    Private Sub DeviceList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeviceList.SelectedIndexChanged

        Dim TempString As String
        Dim spaceLoc As Integer

        ' Retrieve the Device Information Selected
        TempString = DeviceList.Items(DeviceList.SelectedIndex).ToString
        ' InStrRev returns 0 when there is no space, and then both shared fields keep their
        ' previous values.
        spaceLoc = InStrRev(TempString, " ")

        ' Parse Description and Serial Number
        If (spaceLoc > 0) Then
            FT_Description = Trim(Microsoft.VisualBasic.Left(TempString, spaceLoc - 1))
            FT_Serial_Number = Trim(Mid(TempString, spaceLoc + 1))
        End If

    End Sub

    Private Sub ReadUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadUSB.Click

        Dim BytesWritten As Integer
        Dim NumBytesRead As Integer
        Dim Value As Integer

        ' Open USB Port using the serial number saved.
        FT_Status = FT_OpenBySerialNumber(FT_Serial_Number, 1, FT_Handle)
        If (FT_Status <> FT_OK) Then
            MsgBox("Failed to open device.")
            Exit Sub
        End If

        ' Reset USB device
        FT_Status = FT_ResetDevice(FT_Handle)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Purge USB receive and transmit buffers.
        FT_Status = FT_Purge(FT_Handle, 3)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Set USB baud rate to 9600.
        FT_Status = FT_SetBaudRate(FT_Handle, 9600)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Setup data characteristic.
        FT_Status = FT_SetDataCharacteristics(FT_Handle, FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Set flow control: Disable Flow Control, Xon(0x11)/Xoff(0x13) Character = 0.
        FT_Status = FT_SetFlowControl(FT_Handle, FT_FLOW_NONE, 0, 0)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If


        Dim TextToSend As String
        ' The ReadInputs check box picks which of the two commands is sent; the reply is parsed
        ' the same way for both.
        If (ReadInputs.Checked) Then
            TextToSend = "i0" + vbCr
        Else
            TextToSend = "s0" + vbCr
        End If

        ' Send Data
        FT_Status = FT_Write_String(FT_Handle, TextToSend, Len(TextToSend), BytesWritten)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Sleep for 100 milliseconds so all data will be sent.
        Sleep(100)

        ' Check the receive buffer.
        FT_Status = FT_GetQueueStatus(FT_Handle, FT_RxQ_Bytes)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        Dim RXBuff As String = Space(FT_RxQ_Bytes + 1)
        FT_Status = FT_Read_String(FT_Handle, RXBuff, FT_RxQ_Bytes, NumBytesRead)
        If (FT_Status <> FT_OK) Then
            FT_Close(FT_Handle)
            Exit Sub
        End If

        ' Replaces any "i0" or "s0" text and all CR and LF characters with spaces, leaving only
        ' the number. For example, "i0" CR "37" CR becomes "37" after Trim.
        RXBuff = Replace(RXBuff, "i0", " ")
        RXBuff = Replace(RXBuff, "s0", " ")

        RXBuff = Replace(RXBuff, vbCr, " ")
        RXBuff = Trim(Replace(RXBuff, vbLf, " "))

        ' Val reads leading digits and skips blanks, so an empty reply gives 0 and turns every LED
        ' dark. Its Double result is narrowed into the Integer.
        Value = Val(RXBuff)

        ' Bit k of Value sets LEDk to LightGreen when set and DarkGreen when clear; only bits 0 to
        ' 7 are tested. With 37 (binary 100101), LED0, LED2 and LED5 light.
        If ((Value And 1) <> 0) Then
            LED0.BackColor = System.Drawing.Color.LightGreen
        Else
            LED0.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 2) <> 0) Then
            LED1.BackColor = System.Drawing.Color.LightGreen
        Else
            LED1.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 4) <> 0) Then
            LED2.BackColor = System.Drawing.Color.LightGreen
        Else
            LED2.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 8) <> 0) Then
            LED3.BackColor = System.Drawing.Color.LightGreen
        Else
            LED3.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 16) <> 0) Then
            LED4.BackColor = System.Drawing.Color.LightGreen
        Else
            LED4.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 32) <> 0) Then
            LED5.BackColor = System.Drawing.Color.LightGreen
        Else
            LED5.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 64) <> 0) Then
            LED6.BackColor = System.Drawing.Color.LightGreen
        Else
            LED6.BackColor = System.Drawing.Color.DarkGreen
        End If

        If ((Value And 128) <> 0) Then
            LED7.BackColor = System.Drawing.Color.LightGreen
        Else
            LED7.BackColor = System.Drawing.Color.DarkGreen
        End If

        ' Close USB Port
        FT_Status = FT_Close(FT_Handle)
        ' A failed close returns silently, after the LEDs have already been updated.
        If (FT_Status <> FT_OK) Then
            Exit Sub
        End If

    End Sub

End Class
