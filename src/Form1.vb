' Main menu form of a handheld client that keeps its data in a local SQL Server Compact database.
' It reports and clears replenishment rows in table J66, can delete the local database file, and
' opens the other work forms. DownLoad_Click loads server settings from table J60 into the form
' fields and then runs DownLoadI06, DownLoadI04 and DownLoadV34 in that order; each later step
' runs only while ErrorStr is still empty. Each download method empties or creates its table,
' streams a comma-separated text file into a parameterized INSERT, and repeats the whole attempt
' once if a failure occurs outside a single row. Confirmation prompts all use the request dialog,
' whose YN text is "Y" when the user agrees.
Imports System.IO
Imports System.Net
Imports System.Data.SqlServerCe
Imports quameBex.DataModule

Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        '此為 Windows Form 設計工具所需的呼叫。
        InitializeComponent()


        '在 InitializeComponent() 呼叫之後加入任何初始設定
    End Sub

    ''' <summary>
    ''' Shared error flag for the download chain. DownLoad_Click clears it, and each download method
    ''' sets it to "x" when an attempt fails as a whole. Row-level failures never touch it.
    ''' </summary>
    Dim ErrorStr As String = ""
    ''' <summary>
    ''' Filled from J60 in DownLoad_Click. Of these settings, only Path is read by the download
    ''' methods in this file.
    ''' </summary>
    Dim IP As String = ""
    Dim DBname As String = ""
    ''' <summary>
    ''' Base location that the download methods join directly with a file name, as in Path &amp;
    ''' "V34.txt". It therefore needs its own trailing separator, and it must be loaded before any
    ''' download method runs.
    ''' </summary>
    Dim Path As String = ""


    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SIT 1 means the summary box appears on load only when J66 holds rows.
        Qry(1)
    End Sub
    Private Sub BtnQry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnQry.Click
        ' SIT 2 forces the summary box to appear even when J66 is empty.
        Qry(2)
    End Sub
    ''' <summary>
    ''' Shows how many J66 rows fall under each J62_02 value. SIT = 2 bypasses the "0" check, so the
    ''' button always queries, while the load call stays silent on an empty table.
    ''' </summary>
    Sub Qry(ByVal SIT As Integer)

        Dim Qstr As String
        Dim iResult As String
        Dim sqlconn As SqlCeConnection
        Dim sqlcmd As SqlCeCommand
        Dim RdrC As SqlCeDataReader

        iResult = DataModule.String_ReturnCe("select Count(J66_01) from J66 where 1=1 ")
        ' A blank result from String_ReturnCe skips the whole summary, even when SIT is 2.
        If iResult.Trim <> "0" Or SIT = 2 Then
            If iResult.Trim = "" Then
            Else
                Qstr = ""
                ' The LEFT JOIN keeps J66 rows that have no matching J62 row. Those rows are
                ' grouped under a null J62_02, which prints as an empty name, for example ":3".
                Qstr = "SELECT J62_02,COUNT(1) FROM J66 LEFT JOIN J62 ON J66_01=J62_01 WHERE 1=1 GROUP BY J62_02 "
                sqlconn = New SqlCeConnection(DataModule.ConnectStringCe)
                Try
                    ' The result is reused as the message text. If the query throws, the box shows
                    ' only the rows collected before the failure, or nothing at all.
                    iResult = ""
                    sqlconn.Open()
                    sqlcmd = New SqlCeCommand(Qstr, sqlconn)
                    RdrC = sqlcmd.ExecuteReader
                    While (RdrC.Read())
                        ' Each group becomes one "name:count" line. For example, two groups give
                        ' "A:5" and "B:2" on separate lines.
                        iResult = iResult & RdrC(0).ToString & ":" & RdrC(1).ToString & vbCrLf
                    End While
                    RdrC.Close()
                    sqlconn.Close()
                Catch ex As Exception
                    sqlconn.Close()
                    DataModule.quameBex_log(ex.Message.Trim, 0)
                End Try
                MsgBox(iResult)
            End If
        End If
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Up Then

        End If
        If e.KeyCode = Keys.Down Then

        End If
        If e.KeyCode = Keys.Left Then

        End If
        If e.KeyCode = Keys.Right Then

        End If
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        ' The PDA100 form is shown modelessly, so this menu form stays open underneath it.
        Dim f3 As PDA100
        f3 = New PDA100
        f3.Show()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The connection is opened only so that a command can be handed to ChkTableExists. It is
        ' closed on every path before the confirmation dialog.
        Dim sqlConnection1 As New SqlCeConnection(DataModule.ConnectStringCe)
        Dim sqlCeCommand1 As SqlCeCommand

        sqlConnection1.Open()
        sqlCeCommand1 = New SqlCeCommand("", sqlConnection1)
        ' A True result is treated as "no replenishment data", and the method leaves without
        ' asking anything. The download methods also respond to True by creating the table.
        If DataModule.ChkTableExists("J66", sqlCeCommand1) = True Then
            MsgBox("目前無補貨資料!!")
            sqlConnection1.Close()
            Exit Sub
        End If
        ' This second check covers a table that exists but has no rows, so the dialog only appears
        ' when there is something to delete.
        Dim iResult As Integer = CInt(DataModule.String_ReturnCe("select count(*) from J66 where 1=1 "))
        If iResult <= 0 Then
            MsgBox("目前無補貨資料!!")
            sqlConnection1.Close()
            Exit Sub
        End If
        sqlConnection1.Close()
        Dim frmRequest As New request
        frmRequest.Msg.Text = "確定要刪除補貨資料?"
        frmRequest.ShowDialog()
        If frmRequest.YN.Text.Trim = "Y" Then
            DataModule.quameBex_log("手動刪除補貨", 0)
            ' The deletion goes through DataChang with three empty extra arguments. It is logged
            ' before it runs.
            DataModule.DataChang("delete J66", "", "", "")
            MsgBox("刪除補貨資料完成!!")
        End If
        frmRequest.Dispose()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim frmRequest As New request
        frmRequest.Msg2.Text = "確定要初始資料庫?"
        frmRequest.Msg.Text = "(資料庫將會完全清空)"
        frmRequest.ShowDialog()
        If frmRequest.YN.Text.Trim = "Y" Then
            ' The fixed device path names the local database file. Deleting it removes all local
            ' tables at once, and the prompt text says as much.
            If File.Exists("\program files\quameBex\cmartmb.sdf") = True Then
                File.Delete("\program files\quameBex\cmartmb.sdf")
            End If
            frmRequest.Dispose()
            MsgBox("初始資料庫完成!!")
            DataModule.quameBex_log("初始資料庫", 0)
        End If
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' The picture box's content is drawn entirely by DataModule on each paint.
        DataModule.DrawLabelOnPictureBox(PictureBox1, e.Graphics)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frmbluetooth As New bluetooth
        frmbluetooth.Show()
    End Sub

    Private Sub PDA101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDA101.Click

        Dim f3 As New PDA101
        ' PDA101 inherits this form's title and the trimmed user ID fields. PDA102, below,
        ' receives only the title.
        f3.Text = Me.Text
        f3.UserID.Text = UserID.Text.Trim
        f3.UserID2.Text = UserID2.Text.Trim
        f3.Show()
    End Sub
    Private Sub PDA102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDA102.Click

        Dim f3 As New PDA102
        f3.Text = Me.Text
        f3.Show()
    End Sub

    Private Sub DownLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownLoad.Click
        Dim frmRequest As New request
        frmRequest.Msg.Text = "確定是否基本資料下載? "
        frmRequest.ShowDialog()
        ' The three J60 reads below take whatever single value String_ReturnCe returns for each
        ' column. J60 is expected to hold the one settings row.
        If frmRequest.YN.Text.Trim = "Y" Then
            quameBex_log("基本資料下載開始", 0)
            IP = String_ReturnCe("select J60_01 from J60 where 1=1 ")
            DBname = String_ReturnCe("select J60_02 from J60 where 1=1 ")
            Path = String_ReturnCe("select J60_07 from J60 where 1=1 ")
            ' The flag must be cleared before the chain starts, because each step's gate and the
            ' final message both test it.
            ErrorStr = ""
            Message.Visible = True
            Message.Text = "下載銷售資料..."
            ' Prices are downloaded first, then products, then customers. A failed step skips
            ' every later step, and the user sees the failure message.
            DownLoadI06()
            If ErrorStr = "" Then
                Message.Text = "下載產品資料..."
                DownLoadI04()
            End If
            If ErrorStr = "" Then
                Message.Text = "下載客戶資料..."
                DownLoadV34()
            End If
            If ErrorStr = "" Then
                MsgBox("基本資料更新完成!!")
            Else
                MsgBox("錯誤：基本資料更新失敗!!")
            End If
            Message.Visible = False
        End If
        frmRequest.Dispose()

    End Sub
    ''' <summary>
    ''' Rebuilds J62 from V34.txt. The loop variable i starts at 0; a successful pass sets it to 2,
    ''' and a failed pass adds 1. The body therefore runs at most twice: once, or a second time
    ''' after a first failure.
    ''' </summary>
    Sub DownLoadV34()
        Enabled = False
        DataModule.quameBex_log("客戶資料下載開始", 0)
        Dim i As Integer = 0
        Dim SqlStr As String
        Dim sqlcmd As SqlCeCommand

        While i <= 1
            ' The form is disabled at the start of every attempt, because the Finally block of a
            ' failed attempt re-enables it.
            Enabled = False
            Dim J62_01 As String = ""
            Dim J62_02 As String = ""
            Dim J62_22 As String = ""
            Dim J62_24A As String = ""
            Dim J62_41 As String = ""
            Dim sqlconn As New SqlCeConnection(DataModule.ConnectStringCe)
            Try
                sqlconn.Open()
                sqlcmd = New SqlCeCommand("", sqlconn)
                ' A True result leads to creating the table and its unique index. Any other result
                ' empties the existing table, so every download replaces all earlier rows.
                If DataModule.ChkTableExists("J62", sqlcmd) = True Then
                    sqlcmd.CommandText = "create table J62 " & _
                                        " (  J62_01  nvarchar(8)   , J62_02  nvarchar(50)  , J62_22  nvarchar(120) , J62_24A nvarchar(8)   , J62_41  nvarchar(08)  , J62_96  nvarchar(8)   , J62_97  datetime      , J62_98  nvarchar(8)   , J62_99  datetime       ) "
                    sqlcmd.ExecuteNonQuery()
                    ' The unique index on J62_01 makes a repeated customer code fail its INSERT.
                    ' The row-level Catch logs that failure and skips the row.
                    sqlcmd.CommandText = "CREATE UNIQUE INDEX J62_K ON J62 (J62_01)  "
                    sqlcmd.ExecuteNonQuery()
                Else
                    sqlcmd.CommandText = "DELETE J62 "
                    sqlcmd.ExecuteNonQuery()
                End If

                SqlStr = "INSERT J62 (J62_01,J62_02,J62_22,J62_24A,J62_41) VALUES(@J62_01,@J62_02,@J62_22,@J62_24A,@J62_41) "
                sqlcmd.CommandText = SqlStr
                Dim strR As String
                Dim myRequest As WebRequest = WebRequest.Create(Path & "V34.txt")
                ' A failure to reach or read the file leaves the inner loop and goes to the outer
                ' Catch, which marks ErrorStr and counts one attempt.
                Dim responseStream As IO.Stream = myRequest.GetResponse().GetResponseStream()
                Dim myStreamReader As New StreamReader(responseStream, System.Text.Encoding.UTF8)

                strR = myStreamReader.ReadLine
                Dim iC As Integer = 0
                While (strR IsNot Nothing)
                    Try
                        ' Fields are taken by position from a plain comma split. A line with fewer
                        ' than five fields throws inside the row Try and is only logged. A comma
                        ' inside a value shifts every later field.
                        J62_01 = strR.Split(","c)(0)
                        J62_02 = strR.Split(","c)(1)
                        J62_22 = strR.Split(","c)(2)
                        J62_24A = strR.Split(","c)(3)
                        J62_41 = strR.Split(","c)(4)
                        ' One command object is reused for every row, so the previous row's
                        ' parameters must be cleared before new ones are added.
                        sqlcmd.Parameters.Clear()
                        sqlcmd.Parameters.Add("@J62_01", SqlDbType.NVarChar).Value = J62_01.Trim
                        sqlcmd.Parameters.Add("@J62_02", SqlDbType.NVarChar).Value = J62_02.Trim
                        sqlcmd.Parameters.Add("@J62_22", SqlDbType.NVarChar).Value = J62_22.Trim
                        sqlcmd.Parameters.Add("@J62_24A", SqlDbType.NVarChar).Value = J62_24A.Trim
                        sqlcmd.Parameters.Add("@J62_41", SqlDbType.NVarChar).Value = J62_41.Trim
                        ' The counter wraps after 400, so the progress dots cycle every 400 rows.
                        ' For example, row 401 resets it to 1 and row 500 shows one dot again.
                        iC = iC + 1
                        If iC > 400 Then
                            iC = 1
                        End If
                        If iC = 100 Then
                            Message.Text = "下載客戶資料."
                        ElseIf iC = 200 Then
                            Message.Text = "下載客戶資料.."
                        ElseIf iC = 300 Then
                            Message.Text = "下載客戶資料..."
                        End If
                        sqlcmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' The log entry names the customer code of the failed row, and the loop
                        ' moves on to the next line.
                        DataModule.quameBex_log("V34：" & J62_01 & "/" & ex.Message.Trim, 0)
                    End Try
                    strR = myStreamReader.ReadLine
                End While
                myStreamReader.Dispose()
                responseStream.Dispose()
                ' Setting i to 2 ends the retry loop after a successful pass.
                i = 2
            Catch ex As Exception
                DataModule.quameBex_log("V34：" & ex.Message.Trim, 0)
                ErrorStr = "x"
                i = i + 1
            Finally
                sqlconn.Close()
                ' Closing the connection, forcing a collection and re-enabling the form run after
                ' every attempt, whether it succeeded or failed.
                GC.Collect()
                Me.Enabled = True
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Rebuilds J63 from I04.txt with the same create-or-empty, stream, row-insert and retry-once
    ''' pattern as DownLoadV34.
    ''' </summary>
    Sub DownLoadI04()
        Enabled = False
        DataModule.quameBex_log("產品資料下載開始", 0)
        Dim i As Integer = 0
        Dim SqlStr As String
        Dim sqlcmd As SqlCeCommand

        While i <= 1
            Enabled = False
            Dim J63_01 As String = ""
            Dim J63_02 As String = ""
            Dim J63_04 As String = ""
            Dim J63_08 As String = ""
            Dim J63_12 As String = ""
            Dim J63_22 As String = ""
            Dim sqlconn As New SqlCeConnection(DataModule.ConnectStringCe)
            Try
                sqlconn.Open()
                sqlcmd = New SqlCeCommand("", sqlconn)
                If DataModule.ChkTableExists("J63", sqlcmd) = True Then
                    sqlcmd.CommandText = "create table J63 " & _
                                        " (  J63_01  nvarchar(20)  , J63_02  nvarchar(60)  , J63_04  nvarchar(8)   , J63_08  nvarchar(16)  , J63_12  nvarchar(6)   , J63_22  nvarchar(10)  , J63_96  nvarchar(8)   , J63_97  datetime      , J63_98  nvarchar(8)   , J63_99  datetime       ) "
                    sqlcmd.ExecuteNonQuery()
                    ' J63_01 is unique, so a duplicate product line is rejected and logged rather
                    ' than stored twice.
                    sqlcmd.CommandText = "CREATE UNIQUE INDEX J63_K ON J63 (J63_01)  "
                    sqlcmd.ExecuteNonQuery()
                Else
                    sqlcmd.CommandText = "DELETE J63 "
                    sqlcmd.ExecuteNonQuery()
                End If

                SqlStr = "INSERT J63 (J63_01,J63_02,J63_04,J63_08,J63_12,J63_22) VALUES (@J63_01,@J63_02,@J63_04,@J63_08,@J63_12,@J63_22) "
                sqlcmd.CommandText = SqlStr
                Dim strR As String
                Dim myRequest As WebRequest = WebRequest.Create(Path & "I04.txt")
                Dim responseStream As IO.Stream = myRequest.GetResponse().GetResponseStream()
                Dim myStreamReader As New StreamReader(responseStream, System.Text.Encoding.UTF8)

                strR = myStreamReader.ReadLine
                Dim iC As Integer = 0
                While (strR IsNot Nothing)
                    Try
                        ' The file's column order differs from the table's column order. File
                        ' field 2 goes to J63_08, field 3 to J63_12, and field 4 to J63_04. Each
                        ' line needs six fields.
                        J63_01 = strR.Split(","c)(0)
                        J63_02 = strR.Split(","c)(1)
                        J63_08 = strR.Split(","c)(2)
                        J63_12 = strR.Split(","c)(3)
                        J63_04 = strR.Split(","c)(4)
                        J63_22 = strR.Split(","c)(5)
                        sqlcmd.Parameters.Clear()
                        sqlcmd.Parameters.Add("@J63_01", SqlDbType.NVarChar).Value = J63_01.Trim
                        sqlcmd.Parameters.Add("@J63_02", SqlDbType.NVarChar).Value = J63_02.Trim
                        sqlcmd.Parameters.Add("@J63_04", SqlDbType.NVarChar).Value = J63_04.Trim
                        sqlcmd.Parameters.Add("@J63_08", SqlDbType.NVarChar).Value = J63_08.Trim
                        sqlcmd.Parameters.Add("@J63_12", SqlDbType.NVarChar).Value = J63_12.Trim
                        sqlcmd.Parameters.Add("@J63_22", SqlDbType.NVarChar).Value = J63_22.Trim
                        iC = iC + 1
                        If iC > 400 Then
                            iC = 1
                        End If
                        If iC = 100 Then
                            Message.Text = "下載產品資料."
                        ElseIf iC = 200 Then
                            Message.Text = "下載產品資料.."
                        ElseIf iC = 300 Then
                            Message.Text = "下載產品資料..."
                        End If
                        sqlcmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Only the product code is logged for a rejected line.
                        DataModule.quameBex_log("I04：" & J63_01 & "/" & ex.Message.Trim, 0)
                    End Try
                    strR = myStreamReader.ReadLine
                End While
                myStreamReader.Dispose()
                responseStream.Dispose()
                i = 2
            Catch ex As Exception
                DataModule.quameBex_log("I04：" & ex.Message.Trim, 0)
                ErrorStr = "x"
                i = i + 1
            Finally
                sqlconn.Close()
                GC.Collect()
                Me.Enabled = True
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Rebuilds J64 from I06.txt. It runs first in the download chain, so its failure stops the
    ''' product and customer downloads.
    ''' </summary>
    Sub DownLoadI06()
        Enabled = False
        DataModule.quameBex_log("售價資料下載開始", 0)
        Dim i As Integer = 0
        Dim SqlStr As String
        Dim sqlcmd As SqlCeCommand

        While i <= 1
            Enabled = False
            Dim J64_01 As String = ""
            Dim J64_05 As String = "" '策略
            Dim J64_51 As String = ""
            Dim sqlconn As New SqlCeConnection(DataModule.ConnectStringCe)
            Try
                sqlconn.Open()
                sqlcmd = New SqlCeCommand("", sqlconn)
                If DataModule.ChkTableExists("J64", sqlcmd) = True Then
                    sqlcmd.CommandText = "create table J64 " & _
                                        " (  J64_01  nvarchar(20)  , J64_05  nvarchar(2)   , J64_51  decimal(11,3), J64_96  nvarchar(8)   , J64_97  datetime     , J64_98  nvarchar(8)   , J64_99  datetime      ) "
                    sqlcmd.ExecuteNonQuery()
                    ' The key covers J64_01 and J64_05 together. The same item may appear under
                    ' several J64_05 values, but a repeated pair is rejected.
                    sqlcmd.CommandText = "CREATE UNIQUE INDEX J64_K ON J64 (J64_01,J64_05)  "
                    sqlcmd.ExecuteNonQuery()
                Else
                    sqlcmd.CommandText = "DELETE J64 "
                    sqlcmd.ExecuteNonQuery()
                End If

                SqlStr = "INSERT J64 (J64_01,J64_05,J64_51) VALUES(@J64_01,@J64_05,@J64_51) "
                sqlcmd.CommandText = SqlStr
                Dim strR As String
                Dim myRequest As WebRequest = WebRequest.Create(Path & "I06.txt")
                Dim responseStream As IO.Stream = myRequest.GetResponse().GetResponseStream()
                Dim myStreamReader As New StreamReader(responseStream, System.Text.Encoding.UTF8)
                strR = myStreamReader.ReadLine
                Dim iC As Integer = 0
                While (strR IsNot Nothing)
                    Try
                        J64_01 = strR.Split(","c)(0)
                        J64_05 = strR.Split(","c)(1)
                        ' The third field is bound as text, as are the key fields.
                        J64_51 = strR.Split(","c)(2)
                        sqlcmd.Parameters.Clear()
                        sqlcmd.Parameters.Add("@J64_01", SqlDbType.NVarChar).Value = J64_01.Trim
                        sqlcmd.Parameters.Add("@J64_05", SqlDbType.NVarChar).Value = J64_05.Trim
                        sqlcmd.Parameters.Add("@J64_51", SqlDbType.NVarChar).Value = J64_51.Trim
                        iC = iC + 1
                        If iC > 400 Then
                            iC = 1
                        End If
                        If iC = 100 Then
                            Message.Text = "下載銷售資料."
                        ElseIf iC = 200 Then
                            Message.Text = "下載銷售資料.."
                        ElseIf iC = 300 Then
                            Message.Text = "下載銷售資料..."
                        End If
                        sqlcmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' Both key parts are logged so that the rejected pair can be identified.
                        DataModule.quameBex_log("I06：" & J64_01 & "/" & J64_05 & "/" & ex.Message.Trim, 0)
                    End Try
                    strR = myStreamReader.ReadLine
                End While
                myStreamReader.Dispose()
                responseStream.Dispose()
                i = 2

            Catch ex As Exception
                DataModule.quameBex_log("I06：" & ex.Message.Trim, 0)
                ErrorStr = "x"
                ' Together with the While condition, this allows exactly one retry before the
                ' method gives up.
                i = i + 1
            Finally
                sqlconn.Close()
                GC.Collect()
                Me.Enabled = True
            End Try
        End While
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim frmRequest As New request
        frmRequest.Msg2.Text = "確定是否登出??"
        frmRequest.ShowDialog()
        If frmRequest.YN.Text.Trim = "Y" Then
            ' Logging out closes this menu form after the user confirms.
            Me.Close()
        End If
        frmRequest.Dispose()
    End Sub

End Class
