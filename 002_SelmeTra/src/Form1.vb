''' <summary>
''' Lists the stations reported by an IBHNETLib object, connects to one of them by address, rack and
''' slot, and reads or writes single values and byte blocks on it. One library object is created in
''' the constructor and reached through three interface fields that all refer to it, so a connection
''' opened through SPS_3 is the one later queried and closed through SPS. Every value handler first
''' checks the connected flag, which only Connect_Click sets to True and the disconnect path clears.
''' Failures show a plain error box. A timer reads a 16-byte block cyclically and shows it as bytes,
''' words, double words or floats, turning the byte order around before converting.
''' </summary>
Public Class Form1

    'Fields
    Private connected As Boolean
    ''' <summary>
    ''' Set while timer1_Tick runs, so a tick arriving while it pumps messages returns at once
    ''' instead of starting a second read.
    ''' </summary>
    Private inTimer As Boolean
    Private SPS As IBHNETLib.IIBHnetClass
    Private SPS_2 As IBHNETLib.IIIBHnet2
    ''' <summary>
    ''' Typed as the third interface because the DP connect and the DotNet block read and write
    ''' calls are made through it.
    ''' </summary>
    Private SPS_3 As IBHNETLib.IIIBHnet3

    '-----------------------------------------------------------------------------------------------
    '                           Initialisieren des Programms
    '----------------------------------------------------------------------------------------------

    <STAThread()> Public Shared Sub Main()
        ' Runs the message loop on the project's default Form1 instance, so the constructor below
        ' executes when that instance is first accessed here.
        System.Windows.Forms.Application.Run(My.Forms.Form1)
    End Sub

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        inTimer = False
        connected = False
        ' Clears any designer-filled entries so the list holds only the stations found below.
        PLCNames.Items.Clear()

        SPS = New IBHNETLib.IIBHnetClass

        ' Assignment converts the class reference to each interface; both fields point at the same
        ' object, so no second instance is made.
        SPS_2 = SPS
        SPS_3 = SPS

        Dim stationName As String = ""

        ' FirstStation and NextStation hand each name back through the argument, and the loop ends
        ' when a call leaves it empty; with no stations the list stays empty and nothing is
        ' selected.
        SPS.FirstStation(stationName)
        While stationName <> ""
            PLCNames.Items.Add(stationName)
            SPS.NextStation(stationName)
        End While

        If PLCNames.Items.Count > 0 Then
            ' Preselecting the first station gives Connect_Click a name in PLCNames.Text without
            ' user action.
            PLCNames.SelectedIndex = 0
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------
    '                           Verbindung zur SPS herstellen
    '----------------------------------------------------------------------------------------------
    Private Sub Connect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Connect.Click
        ' The guard keeps a second click from opening another connection over the live one;
        ' Disconnect_Click must run first.
        If connected = True Then         ' Verbindung aufgebaut!
            Exit Sub
        End If
        Dim DPAdr As Integer
        Dim rack As Integer
        Dim slot As Integer

        Try
            ' Radix 10 parses decimal only; text such as "2a" or an empty box throws
            ' FormatException and lands in the Catch, so connected stays False and no connect call
            ' is made.
            DPAdr = Convert.ToInt32(MPIAdr.Text, 10)
            rack = Convert.ToInt32(tbRack.Text)
            slot = Convert.ToInt32(tbSlot.Text)
            ' Uses whatever the station box shows, selected or typed; connected and the check box
            ' are set only if this call returns without throwing.
            SPS_3.Connect_DP(PLCNames.Text, DPAdr, rack, slot)
            connected = True
            CheckConnect.Checked = True
        Catch
            connected = False
            CheckConnect.Checked = False
            MessageBox.Show("Error")
            Exit Sub
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Verbindung zur SPS Trennen
    '----------------------------------------------------------------------------------------------
    Private Sub Disconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Disconnect.Click
        If connected = False Then ' keine Verbindung aufgebaut
            Exit Sub
        End If

        Try
            'Timer abstellen
            timer1.Enabled = False
            ' The timer is stopped before disconnecting, so cyclic reading ends together with the
            ' connection.
            SPS.Disconnect()

            connected = False
            CheckConnect.Checked = False

        Catch
            ' Even if Disconnect throws, the flag is reset, so the form treats the link as closed
            ' and the next Connect_Click tries a fresh connection.
            connected = False
            CheckConnect.Checked = False
            MessageBox.Show("Error")
            Exit Sub
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Info über eingebundene CPU lesen
    '----------------------------------------------------------------------------------------------
    Private Sub ReadMLFB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadMLFB.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            'MLFB: Anzeigen
            MLFBBox.Text = SPS.PLC_Mlfb().ToString()
            'Status der SPS anzeigen
            If SPS.PLC_Run() = 1 Then
                ' PLC_Run is compared with 1 only; any other return value shows Stop in red.
                StateBox.BackColor = Color.Lime
                StateBox.Text = "Run"
            Else
                StateBox.BackColor = Color.Red
                StateBox.Text = "Stop"
            End If
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value M5.4 lesen
    '----------------------------------------------------------------------------------------------
    Private Sub ReadM54_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadM54.Click
        Dim value As Integer

        If connected = False Then
            Exit Sub
        End If

        Try
            ' The two arguments match the 5 and 4 of the header's M5.4; the result is compared
            ' with 1, so any other value clears the box.
            value = SPS.M(5, 4) 'Read M5.4 from SPS to value
            If value = 1 Then   'Single value(M5.4) Check if M5.4 is ON
                M54Box.Checked = True
            Else
                M54Box.Checked = False
            End If
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value M5.4 schreiben
    '----------------------------------------------------------------------------------------------
    Private Sub WriteM54_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WriteM54.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            If M54Box.Checked Then
                ' The check box state maps to 1 or 0; the write happens only on this click, not
                ' when the box changes.
                SPS.M(5, 4) = 1
            Else
                SPS.M(5, 4) = 0
            End If
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value MW20 lesen
    '----------------------------------------------------------------------------------------------
    Private Sub ReadMW20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadMW20.Click
        Dim value As Integer

        If connected = False Then
            Exit Sub
        End If

        Try
            ' The word is shown as returned, with none of the byte reversal the DotNet block calls
            ' need.
            value = SPS.MW(20)
            MW_20Box.Text = value.ToString()
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value MW20 schreiben
    '----------------------------------------------------------------------------------------------
    Private Sub WriteMW20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WriteMW20.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            ' Convert.ToInt16 accepts only -32768 to 32767; "40000" raises OverflowException and
            ' the error box before the assignment, so nothing is written.
            SPS.MW(20) = Convert.ToInt16(MW_20Box.Text)
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value MD10 lesen
    '----------------------------------------------------------------------------------------------
    Private Sub MD10_Read_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MD10_Read.Click
        Dim value As Integer

        If connected = False Then
            Exit Sub
        End If

        Try
            value = SPS.MD(10)
            MD10_Box.Text = value.ToString()
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value MD10 schreiben
    '----------------------------------------------------------------------------------------------
    Private Sub MD10_Write_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MD10_Write.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            ' Text that is not a whole number or lies outside the Int32 range throws before the
            ' write, so nothing is sent.
            SPS.MD(10) = Convert.ToInt32(MD10_Box.Text)
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value DB20.DBW4 lesen
    '----------------------------------------------------------------------------------------------
    Private Sub ReadDB20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadDB20.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            ' The two arguments match the 20 and 4 of the header's DB20.DBW4.
            DB20_Box.Text = SPS.DW(20, 4).ToString()
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value DB20.DBW4 schreiben
    '----------------------------------------------------------------------------------------------
    Private Sub WriteDB20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WriteDB20.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            ' Any parse failure skips the write and shows the error box.
            SPS.DW(20, 4) = Convert.ToInt32(DB20_Box.Text)
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Zyklisches Lesen starten
    '----------------------------------------------------------------------------------------------
    Private Sub StartBulk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartBulk.Click
        Dim intervall As Integer

        Try
            intervall = Convert.ToInt32(BulkClk.Text, 10)
            ' The interval is clamped to 10..10000 ms: 5 becomes 10, 20000 becomes 10000, 250
            ' stays. No connection check happens here; ticks without a connection only clear the
            ' list.
            If intervall < 10 Then
                intervall = 10
            End If
            If intervall > 10000 Then
                intervall = 10000
            End If
            timer1.Interval = intervall
            timer1.Enabled = True
        Catch
            MessageBox.Show("Error")
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Zyklisches Lesen stoppen
    '----------------------------------------------------------------------------------------------
    Private Sub StopBulk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopBulk.Click
        ' Stopping leaves the last values in the list.
        timer1.Enabled = False
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           MB4 bis MB19 auf 0 setzen
    '----------------------------------------------------------------------------------------------
    Private Sub Write_Bulk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Write_Bulk.Click
        If connected = False Then
            Exit Sub
        End If

        Try
            Dim leng As Integer = 16
            ' The array is never filled, so its bytes keep the Byte default of zero and the call
            ' writes zeros.
            Dim bytarr(leng) As Byte    ' Array zum Schreiben
            SPS_3.DotNetWriteVals(77, 4, 0, leng, bytarr)  ' write 16 bytes at MB4 - MB19
        Catch
            ' A failed write also stops cyclic reading, as the timer handler does on its own
            ' errors.
            timer1.Enabled = False
            MessageBox.Show("Error")
        End Try
    End Sub

    ' Timer Event to read byte and display 
    Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer1.Tick
        ' A tick can reenter while the handler pumps messages through Application.DoEvents or an
        ' error MessageBox; the flag makes such a nested tick return at once.
        If inTimer Then
            Exit Sub
        End If

        inTimer = True ' no reentrance possible
        ' Cleared on every tick, even without a connection, in which case the list stays empty.
        ValueBox.Items.Clear()  ' Clearing of read box
        If connected = True Then
            Try
                Dim i, count, len As Integer
                Dim retbytearr(), bytarr() As Byte
                Dim retobj As Object
                ' Element size comes from the radio buttons: Word gives 2, Byte 1, anything else
                ' 4; with 16 bytes read this yields 16, 8 or 4 list entries.
                len = 4 ' Default DWORD
                If rbWord.Checked Then
                    len = 2
                ElseIf rbByte.Checked Then
                    len = 1
                End If
                count = 16
                ' Same first three arguments as ReadDB10_Click but 16 bytes; the result comes back
                ' as an Object through the last argument.
                SPS_3.DotNetReadVals(68, 0, 10, count, retobj)
                ' Late-bound conversion to a byte array; if the object is not one, the cast throws
                ' and the Catch stops the timer.
                retbytearr = retobj
                If len = 1 Then
                    For i = 0 To count - 1
                        If cbHex.Checked Then
                            ' "X" formats without leading zeros, so a byte of ten shows as "A".
                            ValueBox.Items.Add(retbytearr(i).ToString("X"))
                        Else
                            ValueBox.Items.Add(retbytearr(i).ToString())
                        End If
                    Next
                ElseIf len = 2 Then
                    For i = 0 To count - 1 Step 2
                        Dim myint As UInt16
                        ' On a little-endian host BitConverter reads the first byte as low, so the
                        ' value is turned back into bytes, reversed and read again: received bytes
                        ' 12 34 (hex) read as 0x3412, reverse to 0x1234 and show 4660 or "1234".
                        myint = System.BitConverter.ToUInt16(retbytearr, i)
                        bytarr = BitConverter.GetBytes(myint)
                        System.Array.Reverse(bytarr)
                        myint = System.BitConverter.ToUInt16(bytarr, 0)
                        If cbHex.Checked Then
                            ValueBox.Items.Add(myint.ToString("X"))
                        Else
                            ValueBox.Items.Add(myint.ToString())
                        End If
                    Next
                Else
                    ' Steps of 4 over 16 bytes give offsets 0, 4, 8 and 12.
                    For i = 0 To count - 1 Step 4
                        Dim myint As Int32
                        myint = System.BitConverter.ToInt32(retbytearr, i)
                        bytarr = BitConverter.GetBytes(myint)
                        ' Reversing makes the first received byte the most significant, so
                        ' received bytes 00 00 01 00 give 256.
                        System.Array.Reverse(bytarr)
                        If cbHex.Checked Then
                            ' In hex mode the bits are always shown as an integer, even when the
                            ' float view is chosen, so a float appears in its raw form.
                            myint = System.BitConverter.ToInt32(bytarr, 0)
                            ValueBox.Items.Add(myint.ToString("X"))
                        Else
                            If rbDWord.Checked Then
                                myint = System.BitConverter.ToInt32(bytarr, 0)
                                ValueBox.Items.Add(myint.ToString())
                            Else
                                ' Reached when 4-byte units are chosen but rbDWord is not checked;
                                ' the same reversed bytes are read as an IEEE single, so received
                                ' 3F 80 00 00 gives 1.
                                Dim myfloat As System.Single
                                myfloat = System.BitConverter.ToSingle(bytarr, 0)
                                ValueBox.Items.Add(myfloat.ToString())
                            End If
                        End If
                    Next
                End If
            Catch
                ' Any read or conversion error stops the timer, so the error box does not come
                ' back every interval.
                timer1.Enabled = False
                MessageBox.Show("Error")
            End Try
            ' Lets queued UI messages run before the flag is cleared; a tick arriving meanwhile
            ' exits on the guard.
            Application.DoEvents()
        End If
        ' Reached on every path, including errors, because the Catch does not rethrow.
        inTimer = False
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value float(DB10.DBD0) read
    '----------------------------------------------------------------------------------------------
    Private Sub ReadDB10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadDB10.Click
        ' Array.Reverse reverses the returned array in place.
        Dim bytarr() As Byte
        Dim retobj As Object
        Dim retfloat As Single
        ' Unlike the other handlers, this one nests the work under the connected test instead of
        ' exiting early; without a connection the click does nothing.
        If connected = True Then
            Try
                SPS_3.DotNetReadVals(68, 0, 10, 4, retobj)  ' read 4 bytes from DB10.DBB0 - DB10.DBB3
                bytarr = retobj
                Array.Reverse(bytarr)
                ' After reversal the first byte read becomes the float's high byte on a
                ' little-endian host, so received bytes 41 20 00 00 give 10.
                retfloat = System.BitConverter.ToSingle(bytarr, 0)
                DB10_Box.Text = retfloat.ToString()
            Catch
                MessageBox.Show("Error")
            End Try
        End If
    End Sub


    '-----------------------------------------------------------------------------------------------
    '                           Single value float(DB10.DBD0) write
    '----------------------------------------------------------------------------------------------
    Private Sub WriteDB10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WriteDB10.Click
        Dim bytarr() As Byte
        If connected = True Then
            Try
                ' Convert.ToSingle parses with the current culture, so the decimal separator
                ' follows system settings; invalid text throws and nothing is written.
                bytarr = System.BitConverter.GetBytes(Convert.ToSingle(DB10_Box.Text))  ' Convert float value to byte array
                ' Mirrors ReadDB10_Click: 1.5 gives little-endian 00 00 C0 3F, sent as 3F C0 00
                ' 00, so reading back yields the same value.
                Array.Reverse(bytarr)
                SPS_3.DotNetWriteVals(68, 0, 10, 4, bytarr)  ' write DB10.DBB0 - DB10.DBB3
            Catch
                MessageBox.Show("Error")
            End Try
        End If
    End Sub
End Class
