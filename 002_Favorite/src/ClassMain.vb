''' <summary>
''' The colour helpers of the bookmark dialog (FormMain), as the other parts' ClassMain hold them.
''' </summary>
Class ClassMain
    ''' <summary>
    ''' Gets a Color from "RRGGBB" text, with or without "#". Each pair becomes "&amp;H.." text, so
    ''' "#FF8000" gives R 255, G 128, B 0. Empty text, any length other than six after every "#" is
    ''' removed, non-hex pairs or an exception all return Default_Color.
    ''' </summary>
    Public Shared Function Get_Color(ByVal RRGGBB As String, ByVal Default_Color As Color) As Color

        Dim strR As String = ""
        Dim strG As String = ""
        Dim strB As String = ""
        Dim obj_Color As Color = Default_Color

        Try
            If RRGGBB <> "" Then
                RRGGBB = RRGGBB.Replace("#", "")
                If RRGGBB <> "" Then
                    If RRGGBB.ToString.Length = 6 Then
                        strR = "&H" & Mid$(RRGGBB, 1, 2)
                        strG = "&H" & Mid$(RRGGBB, 3, 2)
                        strB = "&H" & Mid$(RRGGBB, 5, 2)
                        If IsNumeric(strR) And IsNumeric(strG) And IsNumeric(strB) Then
                            obj_Color = Color.FromArgb(CLng(strR), CLng(strG), CLng(strB))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return obj_Color

    End Function
    ''' <summary>
    ''' Runs the same tests as Get_Color without building a Color, so it is True exactly when
    ''' Get_Color would not fall back to its default.
    ''' </summary>
    Public Shared Function Check_Color(ByVal RRGGBB As String) As Boolean

        Dim strR As String = ""
        Dim strG As String = ""
        Dim strB As String = ""
        Dim Flag As Boolean = False

        Try
            If RRGGBB <> "" Then
                RRGGBB = RRGGBB.Replace("#", "")
                If RRGGBB <> "" Then
                    If RRGGBB.ToString.Length = 6 Then
                        strR = "&H" & Mid$(RRGGBB, 1, 2)
                        strG = "&H" & Mid$(RRGGBB, 3, 2)
                        strB = "&H" & Mid$(RRGGBB, 5, 2)
                        If IsNumeric(strR) And IsNumeric(strG) And IsNumeric(strB) Then
                            Flag = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        Return Flag

    End Function
    Public Shared Function Get_ColorStr(ByVal obj_Color As Color) As String

        Dim FUNC_RSTR As String = ""
        Dim Win_Color As String = ""

        ' Nothing here is the default empty Color, which gives "".
        If obj_Color = Nothing Then Return FUNC_RSTR

        Try

            ' Goes through the Win32 colour value and back to six-digit HTML text.
            Win_Color = ColorTranslator.ToHtml(ColorTranslator.FromHtml(ColorTranslator.ToWin32(obj_Color))).Replace("#", "")

            ' Any other length, or an exception, leaves "" as the result.
            If Win_Color.Length = 6 Then
                ' Swaps the first and last pairs, so "0080FF" returns "FF8000".
                FUNC_RSTR = Mid$(Win_Color, 5, 2) & Mid$(Win_Color, 3, 2) & Mid$(Win_Color, 1, 2)
            End If

        Catch ex As Exception
        End Try

        Return FUNC_RSTR

    End Function
End Class
