Imports System.Windows.Forms
Imports System.Text

Namespace Classes

''' <summary>
''' Switches the keyboard layout by layout name. The Persian name is chosen from the OS version at
''' run time.
''' </summary>
Public Class LanguageSelector
    Private Shared LANG_FA_IR As String = ""
    Private Const KL_NAMELENGTH As Integer = 9 ' length of keyboard layout name
    Private Const LANG_FA_IR_XP As String = "00000401" 'xp farssi layout name
    Private Const LANG_FA_IR_W2000 As String = "00000429" 'win2k farssi layout name
    Private Const LANG_EN_US As String = "00000409" 'english layout name

    Private Declare Function LoadKeyboardLayout Lib "user32.dll" _
        Alias "LoadKeyboardLayout" (ByVal pwszKLID As String, _
         ByVal Flags As UInt32) As Int64
    Private Declare Function GetKeyboardLayoutName Lib "user32.dll" _
        Alias "GetKeyboardLayoutName" (ByVal pwszKLID As System.Text.StringBuilder) As Int64


    Private Const KLF_ACTIVATE As UInt32 = &H1

    Private Declare Function GetVersion Lib "kernel32" _
        Alias "GetVersion" () As Int64

    Public Sub New()
        Dim ver As Integer
        Dim verstr As String
        verstr = GetVersion().ToString("x")
        ' The last two hex digits of GetVersion are the major version, so a value printing as
        ' "...0105" gives 5.
        ver = Integer.Parse(verstr.Substring(verstr.Length - 2, 2), System.Globalization.NumberStyles.HexNumber)
        If ver = 4 Then
            LANG_FA_IR = LANG_FA_IR_XP
        ElseIf ver >= 5 Then
            LANG_FA_IR = LANG_FA_IR_W2000
        End If

    End Sub


    Public Shared Function getName() As String
        Dim lang As System.Text.StringBuilder
        ' Capacity matches KL_NAMELENGTH: eight hex digits plus the terminating null.
        lang = New System.Text.StringBuilder(9)
        GetKeyboardLayoutName(lang)

        Return lang.ToString()
    End Function

    Public Shared Sub Farsi()


        Dim ver As Integer

        ' Repeats the constructor's lookup so Farsi works without an instance. A version below 4
        ' leaves LANG_FA_IR unchanged.
        If (LANG_FA_IR = "") Then
            Dim verstr As String
            verstr = GetVersion().ToString("x")
            ver = Integer.Parse(verstr.Substring(verstr.Length - 2, 2), System.Globalization.NumberStyles.HexNumber)
            If (ver = 4) Then
                LANG_FA_IR = LANG_FA_IR_XP
            ElseIf (ver >= 5) Then
                LANG_FA_IR = LANG_FA_IR_W2000
            End If
        End If
        LoadKeyboardLayout(LANG_FA_IR, KLF_ACTIVATE)
    End Sub

    Public Shared Sub English()
        LoadKeyboardLayout(LANG_EN_US, KLF_ACTIVATE)
    End Sub

End Class

End Namespace
