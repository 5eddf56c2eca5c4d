' Holds settings shared across forms and three helpers: CzytajSng turns user text into a Single
' under either decimal separator, Glowka writes a header block built from Nagl4 and Nagl6 through
' kan, and Zapisz_Jezyk saves Jezyk and Zad to B2Main.cfg.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module Glow_mod
    Public Jezyk, Zad As Integer
    Public Nagl4, Nagl6 As String
    Public KodPrzes, Ugie As Integer
    Public Dodaj_cwl As Integer, Fire_yes As Integer, Szuka As Integer, Wybr_bl As Integer, Wybr_tnr As Integer
    Public L, b, Obc_ob, Obc_ch, g_g As Single
    Public Fire_lim As Single
    Public StalW(4) As Single
    Public WyjscieSng As Boolean
    Public Pozytyw As Boolean
    Public Function CzytajSng(ByVal Txt As String) As Single
        On Error GoTo L0
        Dim Komunikat As String
        Dim Liczba As String = Format(1.2, "#.#")
        Dim i, x, Znak As Integer
        ' The current culture's separator is found by formatting 1.2: if the second character is
        ' "." then commas in Txt become dots, otherwise dots become commas, so "2,5" and "2.5"
        ' both read as 2.5.
        If Mid(Liczba, 2, 1) = "." Then Znak = 0 Else Znak = 1

        ' Empty input gives 0 and clears WyjscieSng without raising an error.
        If Txt = "" Or Liczba = " " Then
            CzytajSng = 0
            WyjscieSng = False
            Exit Function
        End If
        For i = 1 To Len(Txt)
            Select Case Znak
                Case 0
                    If Mid(Txt, i, 1) = "," Then Mid(Txt, i, 1) = "."
                Case 1
                    If Mid(Txt, i, 1) = "." Then
                        Mid(Txt, i, 1) = ","
                    End If
            End Select
        Next

        Return CSng(Txt)

L0:
        ' Error 13 (type mismatch, e.g. "abc") quietly returns 0; any other error also clears
        ' WyjscieSng and shows the error number.
        Select Case Err.Number
            Case 13
                CzytajSng = 0
                WyjscieSng = False
                Exit Function
            Case Else
                WyjscieSng = False
        End Select

        MsgBox(Komunikat & " " & Format(Err.Number, ""), MsgBoxStyle.Exclamation, "TORTATO")
        Exit Function

    End Function

    Sub Glowka()
        kan.WriteLine("14,178.,0.,0,1")
        kan.WriteLine("14,178.,0.,1,1")
        kan.WriteLine("14,178.,$0.,0,1")
        kan.WriteLine("14,178.,$-0.1,0")
        kan.WriteLine("14, 0.,0.,0")
        kan.WriteLine("14,177.,0.,1")       'dol poz
        kan.WriteLine("14,177.,17.,1")      'prawa strona
        kan.WriteLine("14,0.,17.,1")        'gora
        kan.WriteLine("14,0.,0.,1")         'lewa strona

        kan.WriteLine("14,143.,17.,0")
        kan.WriteLine("14,143.,0.,1")
        kan.WriteLine("5,2.,2.5,43.0,10.0")
        kan.WriteLine(Application.StartupPath & "\logo.bmp")
        ' Each record starting with 3 is followed by the text line it applies to.
        kan.WriteLine("3,46.,6.0,1,2.5,4.9,1.0,0.0,0,0,0,700,5")
        kan.WriteLine(Nagl4)
        kan.WriteLine("3,46.,12.,1,1.8,4.0,1.0,0.0,0,0,0,700,5")
        kan.WriteLine(Nagl6)
        kan.WriteLine("3,144.5,7.5,1,1.6,3.5,1.,0.,0,0,0,400,5")
        ' Drops the last three characters, so "14:05:33" becomes "14:05".
        Dim Godzina As String = Mid(TimeString, 1, Len(TimeString) - 3)
        kan.WriteLine(Format(Now, "dd/MM/yy") & "   " & Godzina)
        kan.WriteLine("3,145.,12.,1,1.5,3.2,1.,0.,0,0,0,400,5")
        kan.WriteLine("ver. 2.0.5")

    End Sub

    Sub Zapisz_Jezyk()
        ' Output mode replaces the file, writing Jezyk and then Zad, each on its own line with a
        ' label.
        FileOpen(1, Application.StartupPath & "\B2Main.cfg", OpenMode.Output)
        Print(1, Format(Jezyk, "#0") & "   Jezyk" & vbCrLf)
        Print(1, Format(Zad, "#0") & "     Zadanie" & vbCrLf)
        FileClose(1)
    End Sub


End Module
