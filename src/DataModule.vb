' Keeps a one-row configuration table, J60, in a local SQL Server Compact database file and uses
' it for data access and logging. CreateJ60 creates that file and table on first run and seeds the
' row. The row's J60_01 and J60_02 columns give String_Return the server address and catalog for
' its SQL Server queries. String_ReturnCe and quameBex_log call each other: logging reads J60_06
' through String_ReturnCe, and String_ReturnCe logs its own failures, so a static flag in
' quameBex_log stops the loop. The remaining helpers show database errors, transform strings and
' draw label text onto picture boxes.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO

Module DataModule


    ''' <summary>
    ''' The file must exist before the connection from ConnectStringCe can open, so the create step
    ''' has to run first.
    ''' </summary>
    Sub CreateJ60()
        ' This is the same path that ConnectStringCe uses, so CreateDatabase runs only when no
        ' database file is there yet.
        If Not File.Exists("\program files\quamebex\cmartmb.sdf") Then
            Dim connstr As String = "Data Source =\program files\quamebex\cmartmb.sdf; Password =your_password"
            Dim engine As SqlCeEngine = New SqlCeEngine(connstr)
            engine.CreateDatabase()
            engine.Dispose()
        End If
        Dim conn As New SqlCeConnection(ConnectStringCe)
        conn.Open()
        Try
            Dim cmd As New SqlCeCommand("", conn)

            ' ChkTableExists returns True when its probe fails, meaning the table is absent, so
            ' the table is created and seeded only once.
            If ChkTableExists("J60", cmd) Then

                cmd.CommandText = "create table J60 (" & _
                                           "        J60_00  nvarchar(1), " & _
                                           "    J60_01  nvarchar(20),    J60_02  nvarchar(20),    J60_03  datetime,    " & _
                                           "    J60_04  nvarchar(1),     J60_05  nvarchar(20),    J60_06  nvarchar(1),     J60_07  nvarchar(50)" & _
                                           "    ) "
                cmd.ExecuteNonQuery()

                ' String_Return uses J60_01 as the server and J60_02 as the catalog; J60_06 = 'Y'
                ' turns logging on in quameBex_log.
                cmd.CommandText = "insert J60 (J60_00,J60_01,J60_02,J60_03,J60_04,J60_05,J60_06,J60_07) values ('1','203.0.113.40,5613','cmartdat',null,'Y','000000000000','Y','http://203.0.113.41/cmartsite/Download/') "
                cmd.ExecuteNonQuery()

            End If

            '##################################################################################

        Catch ex As SqlCeException
            ' Only SqlCeException is caught here; any other exception propagates after Finally has
            ' closed the connection.
            ShowCEErrors(ex)
        Finally
            conn.Close()
            conn.Dispose()
            GC.Collect()
        End Try
    End Sub

#Region "Data Com"

    ''' <summary>
    ''' Returns the first column of the first row as text. It returns "" when there are no rows or
    ''' on any error, and the error message is passed to quameBex_log with CrLf 0.
    ''' </summary>
    Function String_ReturnCe(ByVal SQL As String) As String
        Dim values As String = ""
        Dim myConnection As New SqlCeConnection(ConnectStringCe)
        Try

            myConnection.Open()
            Dim myCommand As SqlCeCommand = New SqlCeCommand(SQL, myConnection)
            Dim myReader As SqlCeDataReader = myCommand.ExecuteReader
            If myReader.Read() Then
                values = myReader(0).ToString
            End If
            myReader.Close()
            myConnection.Close()

        Catch ex As Exception
            myConnection.Close()
            ' quameBex_log itself reads J60_06 through this function.
            quameBex_log(ex.Message.Trim, 0)
        End Try
        Return values
    End Function

    ''' <summary>
    ''' Each call runs two local queries for J60_01 and J60_02 and builds a SqlClient connection
    ''' string from them. It returns "" on no rows or on any error, and errors are swallowed without
    ''' being logged or shown.
    ''' </summary>
    Function String_Return(ByVal SQL As String) As String
        Dim values As String = ""

        Dim J60_01 As String = String_ReturnCe("select J60_01 from J60 where 1=1 ")
        Dim J60_02 As String = String_ReturnCe("select J60_02 from J60 where 1=1 ")

        ' If the J60 reads fail, both parts are "", so Open throws and the function returns "".
        Dim myConnection1 As New SqlConnection("Data Source=" & J60_01 & ";Initial Catalog=" & J60_02 & ";Persist Security Info=True;User ID=sa;Password=your_password")
        Try

            myConnection1.Open()
            Dim myCommand1 As SqlCommand = New SqlCommand(SQL, myConnection1)
            Dim myReader1 As SqlDataReader = myCommand1.ExecuteReader
            If myReader1.Read() Then
                values = myReader1(0).ToString
            End If
            myReader1.Close()
            myConnection1.Close()
        Catch ex As Exception
            myConnection1.Close()

        End Try
        Return values
    End Function


    Sub DataChang(ByVal SQL As String, ByVal key1 As String, ByVal key2 As String, ByVal key3 As String)
        Dim conn As New SqlCeConnection(ConnectStringCe)
        Try


            conn.Open()

            Dim cmd As New SqlCeCommand("", conn)
            cmd.CommandText = SQL
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@key1", SqlDbType.NVarChar).Value = key1
            cmd.Parameters.Add("@key2", SqlDbType.NVarChar).Value = key2
            cmd.Parameters.Add("@key3", SqlDbType.NVarChar).Value = key3

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        Finally
            conn.Close()
            conn.Dispose()
            GC.Collect()
        End Try
    End Sub

#Region "自訂函式"

    ''' <summary>
    ''' WHERE 1&lt;&gt;1 matches no rows, so the statement only tests whether the table name
    ''' resolves. The result is True when it throws (table missing or any other failure) and False
    ''' when the table exists. The caller's CommandText is overwritten.
    ''' </summary>
    Function ChkTableExists(ByVal tablename As String, ByVal cmd As SqlCeCommand) As Boolean
        Dim iCheck As Boolean = False
        Try
            cmd.CommandText = "select * from " & tablename & " WHERE 1<>1"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            iCheck = True
        End Try
        Return iCheck
    End Function


    ''' <summary>
    ''' The inner exception is shown first, then one message box for each error. The builder is
    ''' emptied after each box so texts do not accumulate, and zero numeric and empty string
    ''' parameters are skipped.
    ''' </summary>
    Sub ShowCEErrors(ByVal e As SqlCeException)
        Dim errorCollection As SqlCeErrorCollection = e.Errors
        Dim bld As New StringBuilder()

        Dim inner As Exception = e.InnerException
        If Not (inner Is Nothing) Then
            MessageBox.Show("Inner Exception: " & inner.ToString())
        End If

        ' Enumerate the errors to a message box.
        For Each err As SqlCeError In errorCollection
            ' HResult is shown in hexadecimal.
            bld.Append(ControlChars.Cr & " Error Code : " & err.HResult.ToString("X"))
            bld.Append(ControlChars.Cr & " Message : " & err.Message)
            bld.Append(ControlChars.Cr & " Minor Err : " & err.NativeError)
            bld.Append(ControlChars.Cr & " Source : " & err.Source)
            For Each numPar As Integer In err.NumericErrorParameters
                If numPar <> 0 Then bld.Append(ControlChars.Cr & " Num. Par. : " & numPar)
            Next
            For Each errPar As String In err.ErrorParameters
                If String.Empty <> errPar Then bld.Append(ControlChars.Cr & " Err. Par. : " & errPar)
            Next
            MessageBox.Show(bld.ToString())
            bld.Remove(0, bld.Length)
        Next err
    End Sub

    ''' <summary>
    ''' Uses the same message-box layout as ShowCEErrors, applied to SqlClient errors.
    ''' </summary>
    Sub ShowErrors(ByVal e As SqlClient.SqlException)
        Dim errorCollection As SqlClient.SqlErrorCollection = e.Errors
        Dim bld As New StringBuilder()

        Dim inner As Exception = e.InnerException
        If Not (inner Is Nothing) Then
            MessageBox.Show("Inner Exception: " & inner.ToString())
        End If

        ' Enumerate the errors to a message box.
        For Each err As SqlClient.SqlError In errorCollection
            bld.Append(ControlChars.Cr & " Error Code : " & err.Number)
            bld.Append(ControlChars.Cr & " Message : " & err.Message)
            bld.Append(ControlChars.Cr & " Minor Err : " & err.State)
            bld.Append(ControlChars.Cr & " Source : " & err.Source)
            ' A server error carries a line and a procedure in place of the compact edition's parameters.
            If err.LineNumber <> 0 Then bld.Append(ControlChars.Cr & " Line : " & err.LineNumber)
            If String.Empty <> err.Procedure Then bld.Append(ControlChars.Cr & " Procedure : " & err.Procedure)
            MessageBox.Show(bld.ToString())
            bld.Remove(0, bld.Length)
        Next err
    End Sub

    ''' <summary>
    ''' Each character code is XORed with 64, so applying the function twice returns the input: "A"
    ''' (65) becomes Chr(1), and Chr(1) becomes "A" again. An empty input returns "".
    ''' </summary>
    Function kmConvertPwd(ByVal IPASSWORD As String) As String
        Dim tmpStr As String = ""
        If IPASSWORD.Length > 0 Then
            Dim i As Integer
            For i = 0 To IPASSWORD.Length - 1
                tmpStr = tmpStr & Chr(Asc(IPASSWORD(i)) Xor 64)
            Next
        End If
        Return tmpStr
    End Function

    ''' <summary>
    ''' Returns "" for DBNull and the trimmed text otherwise. A column name the row does not have
    ''' throws from the DataRow indexer.
    ''' </summary>
    Function CheckNull_Nam(ByVal CheckRow As DataRow, ByVal Field As String) As String
        Dim StrOut
        If CheckRow(Field) Is DBNull.Value Then
            StrOut = ""
        Else
            StrOut = Trim(CheckRow(Field))
        End If
        CheckNull_Nam = StrOut
    End Function

    ''' <summary>
    ''' Takes the Graphics of a picture box being painted. Every enabled Label among its sibling
    ''' controls is hidden and its text is drawn into the picture box. Alignments other than
    ''' TopLeft, TopCenter and TopRight draw nothing, although the label is still hidden.
    ''' </summary>
    Sub DrawLabelOnPictureBox(ByVal targetPB As PictureBox, ByVal grx As Graphics)

        'PictureBox在繪圖時，檢查同一Panel內的Label，並於PictureBox繪圖時將Label畫上，
        'label的Visible為False，是為了顯示您想要看到的title，方便日後更換時不必使用
        'pictureBox5.image.save 來回覆蓋，

        For Each item As System.Windows.Forms.Control In targetPB.Parent.Controls

            If TypeOf item Is Label Then

                Dim thisLabel As Label = CType(item, Label)

                If thisLabel.Enabled Then

                    ' Hiding the real label keeps it from covering the painted copy; this repeats
                    ' on every paint.
                    thisLabel.Visible = False
                    Dim textBounds As Rectangle = thisLabel.Bounds
                    Dim brush As New SolidBrush(thisLabel.ForeColor)

                    ' The label's bounds are moved into picture box coordinates. For example, a
                    ' label at X=50 over a picture box at X=10 draws at X=40.
                    textBounds.X = textBounds.X - targetPB.Location.X
                    textBounds.Y = textBounds.Y - targetPB.Location.Y

                    If thisLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft Then
                        grx.DrawString(thisLabel.Text, thisLabel.Font, brush, textBounds)
                    ElseIf thisLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter Then
                        Dim mysize As SizeF = grx.MeasureString(thisLabel.Text, thisLabel.Font)
                        ' Centers the measured text on the label. For a label at X=40 with width
                        ' 100 and text width 30, firstx = 40 + 50 - 15 = 75.
                        Dim firstx As Integer = textBounds.X + thisLabel.Width / 2 - CInt(mysize.Width) \ 2
                        Dim textRect As New Rectangle(firstx, textBounds.Top, mysize.Width, mysize.Height)
                        grx.DrawString(thisLabel.Text, thisLabel.Font, brush, textRect)
                    ElseIf thisLabel.TextAlign = System.Drawing.ContentAlignment.TopRight Then
                        Dim mysize As SizeF = grx.MeasureString(thisLabel.Text, thisLabel.Font)
                        ' Text starts one text width left of the label's right edge, so it ends at
                        ' that edge.
                        Dim firstx As Integer = textBounds.Right - mysize.Width
                        Dim textRect As New Rectangle(firstx, textBounds.Top, mysize.Width, mysize.Height)
                        grx.DrawString(thisLabel.Text, thisLabel.Font, brush, textRect)
                    End If
                    brush.Dispose()
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Besides the modes listed below, CrLf = 4 omits the user name. A date line is written
    ''' whenever the date differs from Form1.loginDate, and loginDate is then updated, so the date
    ''' line appears once per day per session.
    ''' </summary>
    Sub quameBex_log(ByVal str As String, ByVal CrLf As Integer)
        '##################################################################################
        'Log要不要產生
        'CrLf = 0 不換
        'CrLf = 1 先換行 再印資料
        'CrLf = 2 印資料後再換行
        '##################################################################################
        Dim J60_06 As String = "N" '是否Log
        ' String_ReturnCe logs its own failure through here: while J60_06 is being read, that log is skipped.
        Static readingJ60_06 As Boolean
        ' String_ReturnCe logs its own failures here, so without this flag a failing J60 read
        ' would recurse. Nested calls made during the read return at once.
        If readingJ60_06 Then Exit Sub
        readingJ60_06 = True
        Try
            J60_06 = String_ReturnCe("select J60_06 from J60 where 1=1 ")
        Catch ex As Exception
            J60_06 = "N"
        End Try
        readingJ60_06 = False
        ' Any value other than exactly "Y", including "" from a failed read, disables logging.
        If J60_06 <> "Y" Then Exit Sub
        '##################################################################################
        Dim sw As New StreamWriter("\Program Files\quameBex\cmartlog.txt", True, System.Text.Encoding.Unicode)
        ' The user name is the trimmed Form1 caption with its label prefix removed.
        Dim myuser As String = Form1.Text.Trim.Replace("使用者：", "").Trim & " "
        If CrLf = 4 Then myuser = ""
        If CrLf = 1 Then
            sw.Write(vbCrLf)
        End If
        ' The date is built as year/month/day without zero padding and compared as text against
        ' the stored one.
        If Form1.loginDate.Text.Trim <> Now.Year.ToString.Trim & "/" & Now.Month.ToString.Trim & "/" & Now.Day.ToString.Trim Then
            sw.Write(Now.Year.ToString.Trim & "/" & Now.Month.ToString.Trim & "/" & Now.Day.ToString.Trim & vbCrLf)
            Form1.loginDate.Text = Now.Year.ToString.Trim & "/" & Now.Month.ToString.Trim & "/" & Now.Day.ToString.Trim
        End If
        Dim mytime As String = ""
        ' Each time part is padded to two digits, so hour 9 gives "09".
        mytime = mytime & IIf(Now.Hour < 10, "0" & Now.Hour.ToString.Trim, Now.Hour.ToString.Trim) & ":"
        mytime = mytime & IIf(Now.Minute < 10, "0" & Now.Minute.ToString.Trim, Now.Minute.ToString.Trim) & ":"
        mytime = mytime & IIf(Now.Second < 10, "0" & Now.Second.ToString.Trim, Now.Second.ToString.Trim)
        sw.Write(mytime & " " & myuser & str & vbCrLf)
        If CrLf = 2 Then
            sw.Write(vbCrLf)
        End If
        sw.Close()
        sw.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Every helper that uses the compact edition opens a new connection from this string. Its file
    ''' path must match the existence check in CreateJ60.
    ''' </summary>
    Function ConnectStringCe() As String
        Return "Data Source =\program files\quamebex\cmartmb.sdf; Password=your_password "
    End Function

#End Region

End Module
