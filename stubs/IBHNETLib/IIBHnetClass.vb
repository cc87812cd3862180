' Stand-in for the IBHNETLib controller driver and for the controller behind it: the stations come
' from stations.txt beside the program, and each station's marker area and data blocks are byte
' arrays kept in memory while the program runs.

Public Interface IIIBHnet2
End Interface

Public Interface IIIBHnet3
    Sub Connect_DP(ByVal station As String, ByVal dpAddress As Integer, ByVal rack As Integer, ByVal slot As Integer)
    Sub DotNetReadVals(ByVal area As Integer, ByVal byteNr As Integer, ByVal dbNr As Integer, ByVal count As Integer, ByRef vals As Object)
    Sub DotNetWriteVals(ByVal area As Integer, ByVal byteNr As Integer, ByVal dbNr As Integer, ByVal count As Integer, ByVal vals As Object)
End Interface

Public Class IIBHnetClass
    Implements IIIBHnet2, IIIBHnet3

    ' One station a line: name, DP address, rack, slot, MLFB, run flag.
    Private ReadOnly stations As New List(Of String())
    Private ReadOnly memory As New Dictionary(Of String, Byte())
    Private nextIndex As Integer
    Private current As String()

    Public Sub New()
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stations.txt"))
            If line.Trim() <> "" Then stations.Add(line.Split(","c).Select(Function(f) f.Trim()).ToArray())
        Next
    End Sub

    Public Sub FirstStation(ByRef name As String)
        nextIndex = 0
        NextStation(name)
    End Sub

    Public Sub NextStation(ByRef name As String)
        name = If(nextIndex < stations.Count, stations(nextIndex)(0), "")
        nextIndex += 1
    End Sub

    Public Sub Connect_DP(ByVal station As String, ByVal dpAddress As Integer, ByVal rack As Integer, ByVal slot As Integer) Implements IIIBHnet3.Connect_DP
        current = stations.Find(Function(s) s(0) = station AndAlso CInt(s(1)) = dpAddress AndAlso CInt(s(2)) = rack AndAlso CInt(s(3)) = slot)
        If current Is Nothing Then Throw New InvalidOperationException("No station " & station & " at " & dpAddress & "/" & rack & "/" & slot)
    End Sub

    Public Sub Disconnect()
        current = Nothing
    End Sub

    Public ReadOnly Property PLC_Mlfb As String
        Get
            Return Connected()(4)
        End Get
    End Property

    Public ReadOnly Property PLC_Run As Integer
        Get
            Return CInt(Connected()(5))
        End Get
    End Property

    Public Property M(ByVal byteNr As Integer, ByVal bitNr As Integer) As Integer
        Get
            Return (Area(77, 0)(byteNr) >> bitNr) And 1
        End Get
        Set(ByVal value As Integer)
            Dim bytes As Byte() = Area(77, 0)
            bytes(byteNr) = If(value <> 0, bytes(byteNr) Or (1 << bitNr), bytes(byteNr) And Not (1 << bitNr))
        End Set
    End Property

    Public Property MW(ByVal byteNr As Integer) As Integer
        Get
            Return ReadWord(Area(77, 0), byteNr)
        End Get
        Set(ByVal value As Integer)
            Store(Area(77, 0), byteNr, value, 2)
        End Set
    End Property

    Public Property MD(ByVal byteNr As Integer) As Integer
        Get
            Dim bytes As Byte() = Area(77, 0)
            Return (CInt(bytes(byteNr)) << 24) Or (CInt(bytes(byteNr + 1)) << 16) Or (CInt(bytes(byteNr + 2)) << 8) Or bytes(byteNr + 3)
        End Get
        Set(ByVal value As Integer)
            Store(Area(77, 0), byteNr, value, 4)
        End Set
    End Property

    Public Property DW(ByVal dbNr As Integer, ByVal byteNr As Integer) As Integer
        Get
            Return ReadWord(Area(68, dbNr), byteNr)
        End Get
        Set(ByVal value As Integer)
            Store(Area(68, dbNr), byteNr, value, 2)
        End Set
    End Property

    Public Sub DotNetReadVals(ByVal area As Integer, ByVal byteNr As Integer, ByVal dbNr As Integer, ByVal count As Integer, ByRef vals As Object) Implements IIIBHnet3.DotNetReadVals
        Dim bytes(count - 1) As Byte
        Array.Copy(Me.Area(area, dbNr), byteNr, bytes, 0, count)
        vals = bytes
    End Sub

    Public Sub DotNetWriteVals(ByVal area As Integer, ByVal byteNr As Integer, ByVal dbNr As Integer, ByVal count As Integer, ByVal vals As Object) Implements IIIBHnet3.DotNetWriteVals
        Array.Copy(CType(vals, Byte()), 0, Me.Area(area, dbNr), byteNr, count)
    End Sub

    Private Function Connected() As String()
        If current Is Nothing Then Throw New InvalidOperationException("Not connected")
        Return current
    End Function

    ' Area 77 ('M') is the marker area, 68 ('D') is data block dbNr; each holds 64 KiB, all 0 at first.
    Private Function Area(ByVal code As Integer, ByVal dbNr As Integer) As Byte()
        If code <> 77 AndAlso code <> 68 Then Throw New ArgumentException("Unknown area " & code)
        Dim key As String = Connected()(0) & If(code = 77, ":M", ":DB" & dbNr)
        If Not memory.ContainsKey(key) Then memory(key) = New Byte(65535) {}
        Return memory(key)
    End Function

    ' Words and double words are stored most significant byte first.
    Private Shared Sub Store(ByVal bytes As Byte(), ByVal byteNr As Integer, ByVal value As Integer, ByVal size As Integer)
        For i As Integer = 0 To size - 1
            bytes(byteNr + i) = CByte((value >> (8 * (size - 1 - i))) And &HFF)
        Next
    End Sub

    Private Shared Function ReadWord(ByVal bytes As Byte(), ByVal byteNr As Integer) As Integer
        Dim value As Integer = (CInt(bytes(byteNr)) << 8) Or bytes(byteNr + 1)
        Return If(value > 32767, value - 65536, value)
    End Function
End Class
