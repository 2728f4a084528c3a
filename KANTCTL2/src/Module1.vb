' Shared helpers and global settings used by the forms. Windows API declarations back the sleep,
' tick-count, help and sound routines. IP_CHECK reads the four address octet boxes on Form2 into
' IP1 to IP4 and stops at the first bad one. LOG_write and logmake_sp append to separate files in
' the application folder: LOG_write only when DEBUG_FLG is "1", and logmake_sp always, rotating
' its file at a size limit. The wait routines block for a number of seconds, and some of them let
' window events run during the wait.
Option Strict Off
Option Explicit On

Module Module1
    Private Declare Sub Sleep Lib "KERNEL32" (ByVal dwMilliseconds As Int32)
    Private Declare Function GetTickCount Lib "KERNEL32" () As Int32

    Public Declare Function WinHelpByStr Lib "user32" Alias "WinHelpA" (ByVal hwnd As Int32, ByVal lpHelpFile As String, ByVal wCommand As Int32, ByVal dwData As String) As Int32
    ''' <summary>
    ''' WavePlay passes flag 1 (SND_ASYNC), so the call returns while the sound keeps playing.
    ''' </summary>
    Private Declare Function sndPlaySound Lib "winmm" Alias "sndPlaySoundA" (ByVal lpszSoundName As String, ByVal uFlags As Int32) As Int32

    Public Const HELP_QUIT = 2
    Public Const HELP_INDEX = 3
    Public Const HELP_HELPONHELP = 4
    Public Const HELP_CONTEXTPOPUP = 8
    Public Const HELP_KEY = 257
    Public Const HELP_COMMAND = 258
    Public Const HELP_FINDER = 11
    Public Const HELP_CONTENTS = 3
    Public IP_ADR As String
    Public IP3, IP1, IP2, IP4, IP_PORT As String
    ''' <summary>
    ''' Only logmake_sp uses these names; LOG_write writes to its own fixed kantctl_log.LOG.
    ''' </summary>
    Public Const log_file As String = "KANTCTL3.log"
    Public Const log_bak_file As String = "KANTCTL3_bak.log"
    Public INX, getad, st_getad, IP_ERR_NO As Double
    Public getad_flg As Int32
    Public GYOUKAKU_MIN, GYOUKAKU_MAX, SUIHEIKAKU_MIN, SUIHEIKAKU_MAX As Double
    Public V_RANGE, H_RANGE As String
    Public delay_time As Single
    Public delay_jikan As String
    Public delay_SW As String
    Public DEBUG_FLG As String
    Public settei_f2 As String
    Public F1_TOP_LEFT As String


    Public Sub WavePlay(ByRef FileName As String)
        sndPlaySound(FileName, 1)

    End Sub


    ''' <summary>
    ''' A non-numeric box makes CDbl raise, and a value above 255 jumps to the same label. Either
    ''' way the label shows a message, focuses that box, sets IP_ERR_NO to the octet number and
    ''' exits. Earlier octets keep their new values, so "10" then "300" leaves IP1 = "10" and
    ''' IP_ERR_NO = 2. Zero means all four passed.
    ''' </summary>
    Public Sub IP_CHECK(ByRef IP_ERR_NO As Double)

        Dim i_ret As Double
        IP_ERR_NO = 0
        On Error GoTo ip11
        i_ret = CDbl(Form2.Text5.Text)
        If i_ret <= 255 Then
            IP1 = Form2.Text5.Text
        Else
            GoTo ip11
        End If
        GoTo ipp2
ip11:
        MsgBox("ＩＰ１アドレスを正しくセットしてください")
        Form2.Text5.Focus()
        IP_ERR_NO = 1
        Exit Sub
ipp2:
        ' Each section re-arms On Error so that a failure reaches its own octet's label.
        On Error GoTo ip22
        i_ret = CDbl(Form2.Text6.Text)
        If i_ret <= 255 Then
            IP2 = Form2.Text6.Text
        Else
            GoTo ip22
        End If
        GoTo ipp3
ip22:
        MsgBox("ＩＰ２アドレスを正しくセットしてください")
        Form2.Text6.Focus()
        IP_ERR_NO = 2
        Exit Sub
ipp3:
        On Error GoTo ip33
        i_ret = CDbl(Form2.Text7.Text)
        If i_ret <= 255 Then
            IP3 = Form2.Text7.Text
        Else
            GoTo ip33
        End If
        GoTo ipp4
ip33:
        MsgBox("ＩＰ３アドレスを正しくセットしてください")
        Form2.Text7.Focus()
        IP_ERR_NO = 3
        Exit Sub
ipp4:
        On Error GoTo ip44
        i_ret = CDbl(Form2.Text8.Text)
        If i_ret <= 255 Then
            IP4 = Form2.Text8.Text
        Else
            GoTo ip44
        End If
        GoTo ipend
ip44:
        MsgBox("ＩＰ４アドレスを正しくセットしてください")
        Form2.Text8.Focus()
        IP_ERR_NO = 4
        Exit Sub
ipend:
    End Sub

    ''' <summary>
    ''' An open or write failure shows a message and does not raise to the caller.
    ''' </summary>
    Public Sub LOG_write(ByRef rec2 As String)
        If DEBUG_FLG = "1" Then
            GoTo ldo
        End If
        Exit Sub
ldo:
        Dim wk_filenum As Int16
        On Error GoTo lerr1
        wk_filenum = FreeFile()
        FileOpen(wk_filenum, My.Application.Info.DirectoryPath & "\kantctl_log.LOG", OpenMode.Append, , , 32000)
        PrintLine(wk_filenum, rec2)
        FileClose(wk_filenum)
        Exit Sub
lerr1:
        MsgBox(My.Application.Info.DirectoryPath & "\kantctl_log.LOGファイルがオープンできません")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Blocks without pumping messages and returns the milliseconds slept, e.g. 0.5 gives 500.
    ''' </summary>
    Public Function sleepTimer(ByRef sc As Single) As Double
        Dim msec As Int32
        msec = sc * 1000
        Sleep(msec)
        sleepTimer = msec
    End Function
    ''' <summary>
    ''' Polls the tick count every 10 ms and calls DoEvents on each pass so the UI keeps responding.
    ''' The loop ends only once the count passes the target. The return value is Timer (seconds
    ''' since midnight), not the time elapsed.
    ''' </summary>
    Public Function WaitTimer(ByRef sc As Single) As Double
        Dim cn As Int32
        Dim ms As Int32
        Dim end_cn As Int32
        Dim now_cn As Int32
        ms = CInt(sc * 1000)
        cn = GetTickCount
        end_cn = cn + ms
        now_cn = cn
        Do Until now_cn > end_cn
            Sleep(10)
            now_cn = GetTickCount
            System.Windows.Forms.Application.DoEvents()
        Loop
        WaitTimer = Timer
    End Function
    ''' <summary>
    ''' Sleeps in 10 ms slices without pumping messages. With 0.255 s the wait is 255 ms, which
    ''' gives 25 slices, and 25 is returned. Anything under 0.01 s gives no slices.
    ''' </summary>
    Public Function WaitTimer1(ByVal sc As Single) As Double
        Dim msec, ix As Single
        Dim i As Int32
        msec = sc * 1000
        ix = Int(msec / 10)
        For i = 0 To CInt(ix - 1)
            System.Threading.Thread.Sleep(10)
        Next
        WaitTimer1 = ix
    End Function
    ''' <summary>
    ''' Uses the same slicing as WaitTimer1 but calls DoEvents before each slice.
    ''' </summary>
    Public Function WaitTimer2(ByVal sc As Single) As Double
        Dim msec, ix As Single
        Dim i As Int32
        msec = sc * 1000
        ix = Int(msec / 10)
        For i = 0 To CInt(ix - 1)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Next
        WaitTimer2 = ix
    End Function

    ''' <summary>
    ''' Creates a bitmap the size of the client area only when the box has none, so drawings stay in
    ''' Image. The caller must dispose the Graphics it gets back.
    ''' </summary>
    Public Function AutoGraphics(ByVal picSource As PictureBox) As System.Drawing.Graphics
        If picSource.Image Is Nothing Then
            picSource.Image = New System.Drawing.Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        AutoGraphics = System.Drawing.Graphics.FromImage(picSource.Image)
    End Function

    Public Sub Picture1_Cls()
        Dim g As System.Drawing.Graphics
        g = AutoGraphics(Form1.Picture1)
        ' Color.Empty has zero alpha, so the bitmap becomes fully transparent.
        g.Clear(System.Drawing.Color.Empty)
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Each line starts with a timestamp in milliseconds. If the main log is missing, FileLen
    ''' raises and control jumps to noploge, skipping rotation, and Append then creates the file.
    ''' </summary>
    Public Sub logmake_sp(ByRef log_doc As String)
        Dim f_len As Long
        Dim bak_state As Int16
        Dim wk_filenum As Int16
        On Error GoTo noploge
        f_len = FileLen(My.Application.Info.DirectoryPath & "\" & log_file)
        bak_state = 0
        ' bak_state stays 0 when no backup exists, so the Kill below is skipped.
        On Error GoTo nopp
        f_len = FileLen(My.Application.Info.DirectoryPath & "\" & log_bak_file)
        bak_state = 1
nopp:
        ' From here on errors are not trapped, so a failed Kill or Rename raises to the caller.
        On Error GoTo 0
        ' At 1,000,000 bytes the log replaces the old backup, and the append below starts a new
        ' file.
        If FileLen(My.Application.Info.DirectoryPath & "\" & log_file) >= 1000000 Then
            If bak_state = 1 Then
                Kill(My.Application.Info.DirectoryPath & "\" & log_bak_file)
            End If
            Rename(My.Application.Info.DirectoryPath & "\" & log_file, My.Application.Info.DirectoryPath & "\" & log_bak_file)
        End If
noploge:
        wk_filenum = FreeFile()
        FileOpen(wk_filenum, My.Application.Info.DirectoryPath & "\" & log_file, OpenMode.Append, , , 32000)
        PrintLine(wk_filenum, Format(Now, "yy年MM月dd日　HH時mm分ss秒fffミリ") & "  " & log_doc)
        FileClose(wk_filenum)
    End Sub
End Module
