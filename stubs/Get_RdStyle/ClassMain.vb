' Stand-in for the get_epg plug-in Get_RdStyle.exe. The original fetched the guide from a web site
' that can no longer be had; this one builds the same guide files from the weekly timetable
' Get_RdStyle.txt beside it. EpgNavi starts it as "Get_RdStyle.exe DAYS=<n>" and waits for it.
Public Class ClassMain

    ''' <summary>
    ''' Guide data files are Shift-JIS text.
    ''' </summary>
    Shared enc_jis As System.Text.Encoding = _
    System.Text.Encoding.GetEncoding("Shift-JIS")

    ''' <summary>
    ''' DAYS=n writes n broadcast days (05:00 to 04:59) from the current one, one file
    ''' data\epg\yyMMdd_rdstyle.dat each, for the channels of user_channel.dat; config says there is
    ''' nothing to set.
    ''' </summary>
    Public Shared Sub Main()
        Dim Days As Integer = 8
        Try
            For Each cmd As String In My.Application.CommandLineArgs
                If InStr(cmd, "config", CompareMethod.Binary) > 0 Then
                    MessageBox.Show("この機能に設定はありません", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If InStr(cmd, "DAYS=", CompareMethod.Binary) > 0 Then
                    Days = CInt(cmd.Replace("DAYS=", ""))
                End If
            Next

            Dim Path_EpgNavi As String = Get_UpDir_Path(GetAssmblyDirecrtory())
            Dim Path_Data_Epg As String = Path_EpgNavi & "\data\epg\"
            IO.Directory.CreateDirectory(Path_Data_Epg)

            ' 番組表: CHANNEL_CODE,曜日(月～日),開始,終了,TITLE,SUB_TITLE,DETAIL,GENRE,GENRE_SUB,新終再
            ' The times count from 00:00 of the broadcast day, so 25:30 is 01:30 of the next
            ' calendar day. Lines that start with no channel code (the heading) match no channel.
            Dim Source() As String = IO.File.ReadAllLines(GetAssmblyDirecrtory() & "\Get_RdStyle.txt", enc_jis)
            ' SORT,AREA_FILENAME,AREA_CODE,CHANNEL_FILENAME,CHANNEL_CODE,...
            Dim UserChannel() As String = IO.File.ReadAllLines(Path_EpgNavi & "\user_channel.dat", enc_jis)

            ' From 00:00 to 04:59 the current broadcast day is the one that began yesterday.
            Dim FirstDay As Date = Now.Date
            If Now.Hour < 5 Then FirstDay = FirstDay.AddDays(-1)

            For i As Integer = 0 To Days - 1
                Dim BroadcastDay As Date = FirstDay.AddDays(i)
                Dim ID As Integer = 0
                Using sw As New IO.StreamWriter(Path_Data_Epg & Format(BroadcastDay, "yyMMdd") & "_rdstyle.dat", False, enc_jis)
                    For Each Channel As String In UserChannel
                        Dim uc() As String = Channel.Split(",")
                        For Each Line As String In Source
                            Dim s() As String = Line.Split(",")
                            If s(0) = uc(4) AndAlso InStr(s(1), "日月火水木金土".Substring(BroadcastDay.DayOfWeek, 1)) > 0 Then
                                ' The guide gives each programme its calendar date with 0-23 hours.
                                Dim StartTime As Date = BroadcastDay.AddHours(CInt(Split(s(2), ":")(0))).AddMinutes(CInt(Split(s(2), ":")(1)))
                                Dim EndTime As Date = BroadcastDay.AddHours(CInt(Split(s(3), ":")(0))).AddMinutes(CInt(Split(s(3), ":")(1)))
                                ID += 1
                                ' ID,CHANNEL_FILENAME,CHANNEL_CODE,Y,M,D,START,END,TITLE,SUB_TITLE,DETAIL,GENRE,GENRE_SUB,
                                ' ENCHO_FLAG,ICON_NEWENDREP,ICON_OTHER,URL,IEPG_URL,G_CODE,MEMO
                                sw.WriteLine(String.Join(",", New String() {CStr(ID), uc(3), uc(4), _
                                    Format(StartTime, "yyyy"), Format(StartTime, "MM"), Format(StartTime, "dd"), _
                                    Format(StartTime, "HH:mm"), Format(EndTime, "HH:mm"), _
                                    s(4), s(5), s(6), s(7), s(8), "", s(9), "", "", "", "", ""}))
                            End If
                        Next
                    Next
                End Using
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "例外エラー発生(Main)", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Public Shared Function GetAssmblyDirecrtory() As String
        Return My.Application.Info.DirectoryPath.ToString
    End Function

    ''' <summary>
    ''' The folder two levels above Path: the EpgNavi folder for plugin\get_epg.
    ''' </summary>
    Public Shared Function Get_UpDir_Path(ByVal Path As String) As String
        Return IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(Path))
    End Function

End Class
