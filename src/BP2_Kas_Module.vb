' Holds the program's shared state in public module fields, saves settings to BP2Kas.cfg and loads
' them back, and loads message text chosen by language. Czytaj_cfg takes the language from
' B2Main.cfg, then reads BP2Kas.cfg in exactly the field order Zapisz_cfg writes it; the two must
' change together. Each written line ends with a text label, which the reader consumes into robstr
' and ignores. Czytaj_Msg uses the Jezyk value that Czytaj_cfg loads. The two kernel32 helpers
' wrap Win32 calls for process waiting and the temp path.
Imports System.IO
Module BP2_Kas_Module
    Private Declare Function GetTempPath Lib "kernel32" _
    Alias "GetTempPathA" _
    (ByVal nBufferLength As Integer, _
    ByVal lpBuffer As String) As Integer
    Public Declare Function GetVersion Lib "kernel32" () As Integer
    Private Declare Function WaitForSingleObject Lib _
    "kernel32" (ByVal hHandle As IntPtr, _
    ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function OpenProcess Lib "kernel32" _
        (ByVal dwAccess As Integer, _
        ByVal fInherit As Integer, _
        ByVal hObject As Integer) As IntPtr
    Private Declare Function CloseHandle Lib "kernel32" _
       (ByVal hObject As IntPtr) As Integer
    Public kan As StreamWriter
    Public Liczba_przes, Ssa_ob, Ssa_ch As Object
    Public Const mm As String = " mm", kNm2 As String = " kN/m2", kGm2 As String = " kG/m2", cm4m As String = " cm4/m"
    Public Const kNm As String = " kN/m"
    Public Ile_blach, ilekka, ilekka2, ilekka3, nrOK, nrOK2, nrOK3, Gwyb_w As Object
    Public Kontynuacja, Wyjscie_Czytaj_ekr As Boolean
    Public Typ(50), ZnalW(50), WykorzW(50), WykorzU(50), JminOK(50),
    JmaxOK(50), GOK(50), Lista_blach(50), tOK(50), NazOK(50), bk(50), ZnalW2(50), ZnalW3(50),
    NazOK2(50), NazOK3(50), bmax1(50), bmax2(50), bmax3(50), GOK_W(50), MatOK(50), MatOK2(50), MatOK3(50) As Object
    Public IleMat(20) As Object
    Public LSt(3) As Object

    Public Fire_yes, Fire_obl As Object
    Public DrukdodL1(50) As Object
    Public InfoL(50) As Object
    Public TypWym, Nr_t, Ident, Wybr_t, DL14StyL As Object
    Public Larkusza, BP_SzerStyL, Nr_stali As Object
    Public StalWyb(4) As Object
    Public typ_sta As Object
    Public Stal(4) As Object
    Public Msgtxt(), i_ana As Object
    Public B2WybStaL As Object
    Public robstr As String
    Public Dobrynr As Object
    Private rob As String
    Private MsgCS As String, MsgCS1 As String
    Public pom As String
    Private WyjscieSng As Boolean
    Private Krpr As Integer
    Public Krok As Integer
    Public rowne_2, rowne_3 As Boolean
    Public MS(11), MD(10), RR(11), MD_CH(10) As Double
    Public T_VR(20) As Single
    Public Lk(13), tk(6), Id2(4) As Object
    Public Schema As Object
    Public MetodaKT As Boolean
    Public b_poza(20) As Boolean
    Private idProg, iExit As Long
    ''' <summary>
    ''' Opens the process with SYNCHRONIZE access only and waits on its handle; the default of -1
    ''' means an unlimited wait. The result is True unless the wait fails (WAIT_FAILED reads as -1
    ''' in a signed Integer), so a timeout also returns True. The handle is closed after the wait.
    ''' </summary>
    Function WaitForProcess(ByVal taskId As Long, Optional ByVal milliseconds As Long = _
    -1) As Boolean
        Const SYNCHRONIZE As Long = &H100000
        Dim hProcess As IntPtr
        hProcess = OpenProcess(SYNCHRONIZE, -1, taskId)
        WaitForProcess = (WaitForSingleObject(hProcess, milliseconds) <> -1)
        Call CloseHandle(hProcess)
    End Function
    Private buffer As String, length As Integer, err As Integer

    ''' <summary>
    ''' GetTempPath fills the 512-space buffer and returns the count of characters written; Left
    ''' cuts the space padding off at that count.
    ''' </summary>
    Public Function TemporaryDirectory() As String
        buffer = Space(512)
        length = GetTempPath(Len(buffer), buffer)
        TemporaryDirectory = Left(buffer, length)
    End Function

    ''' <summary>
    ''' Format follows the current culture, so a comma decimal separator is swapped for a period.
    ''' For example, 1.5 with "0.00" gives "1,50" under a Polish culture and "1.50" here.
    ''' </summary>
    Public Function NaszFor(liczba As Single, Wzor As String) As String
        NaszFor = Replace(Format(liczba, Wzor), ",", ".")
    End Function
    ''' <summary>
    ''' Each Print call writes one line: its values, then a label. Czytaj_cfg reads back the same
    ''' sequence, and it skips the first line because the language is taken from B2Main.cfg.
    ''' </summary>
    Sub Zapisz_cfg()
        FileOpen(1, Application.StartupPath & "\BP2Kas.cfg", OpenMode.Output)
        Print(1, Jezyk, "Język", vbCrLf)
        Print(1, Schema, "Schema", vbCrLf)
        Print(1, Format(L, "####0"), "rozp_L", vbCrLf)
        Print(1, NaszFor(b, "###0."), "b", vbCrLf)
        Print(1, NaszFor(Obc_ob, "###.000"), NaszFor(Obc_ch, "###.000"), "Parcie", vbCrLf)
        Print(1, NaszFor(Ssa_ob, "###.000"), NaszFor(Ssa_ch, "###.000"), "Ssanie", vbCrLf)
        Print(1, Ugie, "Ugiecie", vbCrLf)
        Print(1, TypWym, "Typ_Wym", vbCrLf)
        Print(1, Nr_t, "Nr_t", vbCrLf)
        Print(1, Nagl4, vbCrLf)
        Print(1, Nagl6, vbCrLf)
        Print(1, Fire_yes, NaszFor(Fire_lim, "0.00"), "Ppoz", vbCrLf)
        ' Stores 2 when StalWyb(2) equals 1, otherwise 3.
        If StalWyb(2) = 1 Then Nr_stali = 2 Else Nr_stali = 3
        Print(1, Nr_stali, "Wybrane_stale", vbCrLf)
        ' Writes three span lines, LSt(1) to LSt(3), each carrying its index after the label.
        For Krpr As Integer = 1 To 3
            Print(1, Format(LSt(Krpr), "####0"), "rozpietosc L", Format(Krpr, "#0"), vbCrLf)
        Next Krpr
        FileClose(1)
    End Sub
    Sub Czytaj_cfg()
        Dim pomKr As Integer
        ' This open is outside the Try, so if B2Main.cfg is missing, the exception leaves before
        ' anything else is read.
        FileOpen(1, Application.StartupPath & "\B2Main.cfg", OpenMode.Input)
        Try
            Input(1, Jezyk)
            FileClose(1)
            '***************************************************************
            FileOpen(1, Application.StartupPath & "\BP2Kas.cfg", OpenMode.Input)
            ' The language line from BP2Kas.cfg is discarded; the value read from B2Main.cfg is
            ' kept.
            rob = LineInput(1)
            Input(1, Schema)
            Input(1, robstr)
            ' Maps Schema to a count: 0→1, 1→2, 2→3, 3→4→2, 4→5→3.
            Liczba_przes = Schema + 1
            If Liczba_przes > 3 Then Liczba_przes = Liczba_przes - 2
            Input(1, L)
            Input(1, robstr)
            Input(1, b)
            Input(1, robstr)
            Input(1, Obc_ob)
            Input(1, Obc_ch)
            Input(1, robstr)
            Input(1, Ssa_ob)
            Input(1, Ssa_ch)
            Input(1, robstr)
            Input(1, Ugie)
            Input(1, robstr)
            Input(1, TypWym)
            Input(1, robstr)
            Input(1, Nr_t)
            Input(1, robstr)
            ' The title lines are read whole, as a comma in them would split an Input field.
            Nagl4 = Trim(LineInput(1))
            Nagl6 = Trim(LineInput(1))
            Input(1, Fire_yes)
            Input(1, Fire_lim)
            Input(1, robstr)
            Input(1, Nr_stali)
            Input(1, robstr)
            For pomKr = 1 To 3
                Input(1, LSt(pomKr))
                Input(1, robstr)
            Next pomKr
        Finally
            FileClose(1)
        End Try
    End Sub

    Sub Czytaj_Msg()
        ' Values above 2 fall back to 1. Negative values match no Case, so Msgtxt keeps its
        ' previous contents.
        If Jezyk > 2 Then Jezyk = 1
        Select Case Jezyk
            Case 0
                Msgtxt = File.ReadAllLines(Application.StartupPath & "\B2_Kaspl.txt")
            Case 1
                Msgtxt = File.ReadAllLines(Application.StartupPath & "\B2_Kasgb.txt")
            Case 2
                Msgtxt = File.ReadAllLines(Application.StartupPath & "\B2_Kasro.txt")
        End Select
    End Sub

End Module
