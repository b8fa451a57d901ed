' Builds a birthday and wedding-day contact list for the dates chosen in DtpFrDate and DtpToDate
' when Enter is pressed in DtpToDate. MainForm.rep picks birthdays (13), wedding days (14) or both
' (19). For each kind, the code loads the matching ParamControl message text and fills a per-node
' work table from customerdetails joined to customer by month. It then trims the edge days with
' two deletes and reads the final select back through conset.SKDATA. The rows are written into
' LstAll column by column, with the shared field R as the row index, and cmdExit hands control
' back to MainForm.
Imports System.Data.SqlClient


Imports System.Management
Partial Class reportform
    Inherits System.Windows.Forms.Form

#Region "Local Variavble"
    ''' <summary>
    ''' Index of the ListView row being filled. It is reset to 0 before each load and advanced after
    ''' every row, so it matches Items only because LstAll is cleared first.
    ''' </summary>
    Dim R As Integer
#End Region

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim RSet As SqlDataReader
            Call cusflx.Clear()
            If MainForm.rep = 13 Then

                ' Only the first ParamControl row is read. If none exists, the message box stays
                ' empty because both boxes are blanked first.
                StrStr = "select * from ParamControl where ParamCode='BIRTHDAYMESSAGE'"
                RSet = conset.SKDATA(StrStr, MainCon)
                TxtSMSmsg.Text = ""
                TxtWedMsg.Text = ""
                If RSet.Read Then
                    TxtSMSmsg.Text = RSet.Item("ParamText") & ""
                End If

                ' The work table name ends in Node_Id, so each Node_Id value gets its own table.
                ' It is cleared before the SELECT INTO below creates it again.
                Call SKCLEAR("SKBdate" & Node_Id, MainCon)

                ' The month filter also handles ranges that wrap the year. The month strings are
                ' two-digit, so comparing them as text orders them like numbers. For example, 15
                ' Nov to 10 Feb gives '11' > '02', so months >= 11 or <= 2 pass and the between
                ' branch matches nothing. Rows flagged de = 'Y' are left out, and the year is
                ' never compared.
                StrStr = "select cd.Rno,DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKBdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode" _
                        & " where (month(DateOfBirth) between '" & DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") & "' and (month(DateOfBirth) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(DateOfBirth) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
                Call SKCREATE(StrStr, MainCon)


                ' Months alone are too coarse, so the edge days are trimmed. From 15 Mar to 10
                ' Apr, March dates before the 15th go here and April dates after the 10th go in
                ' the next delete.
                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                ' Only the query text is set here. It runs after the report branches, in the call
                ' shared by all three reports.
                StrStr = "select 'B' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL from SKBdate" & Node_Id & " order by DateOfBirth"

            End If
            If MainForm.rep = 14 Then
                StrStr = "select * from ParamControl where ParamCode='WEDDINGDAYMESSAGE'"
                RSet = conset.SKDATA(StrStr, MainCon)
                TxtSMSmsg.Text = ""
                TxtWedMsg.Text = ""

                If RSet.Read Then
                    TxtWedMsg.Text = RSet.Item("ParamText") & ""
                End If

                Call SKCLEAR("SKWdate" & Node_Id, MainCon)

                ' WeddingDate is aliased as DateOfBirth so that the same delete filters and final
                ' column list work for both work tables.
                StrStr = "Select cd.Rno,WeddingDate DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKWdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode" _
                        & " where (month(WeddingDate) between '" & DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") & "' and (month(WeddingDate) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(WeddingDate) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
                Call SKCREATE(StrStr, MainCon)


                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                ' 'W' marks wedding rows in the Bir/Wed column, as 'B' marks birthday rows.
                StrStr = "select 'W' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL from SKWdate" & Node_Id & " order by DateOfBirth"

            End If
            ' Report 19 fills both message boxes and both work tables with the same steps used by
            ' reports 13 and 14.
            If MainForm.rep = 19 Then
                StrStr = "select * from ParamControl where ParamCode='WEDDINGDAYMESSAGE'"
                RSet = conset.SKDATA(StrStr, MainCon)
                TxtSMSmsg.Text = ""
                TxtWedMsg.Text = ""

                If RSet.Read Then
                    TxtWedMsg.Text = RSet.Item("ParamText") & ""
                End If
                StrStr = "select * from ParamControl where ParamCode='BIRTHDAYMESSAGE'"
                RSet = conset.SKDATA(StrStr, MainCon)
                If RSet.Read Then
                    TxtSMSmsg.Text = RSet.Item("ParamText") & ""
                End If



                Call SKCLEAR("SKBdate" & Node_Id, MainCon)

                StrStr = "select cd.Rno,DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKBdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode" _
                        & " where (month(DateOfBirth) between '" & DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") & "' and (month(DateOfBirth) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(DateOfBirth) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
                Call SKCREATE(StrStr, MainCon)


                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                StrStr = "Delete from SKBdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                'Wedding Date
                Call SKCLEAR("SKWdate" & Node_Id, MainCon)

                StrStr = "Select cd.Rno,WeddingDate DateOfBirth,PersonName CusName,Person,cd.Cuscode,C.Phone,C.Cell,C.EMAIL into SKWdate" & Node_Id & " from customerdetails CD inner join customer C on c.cuscode=cd.cuscode" _
                        & " where (month(WeddingDate) between '" & DtpFrDate.Value.ToString("MM") & "' and '" & DtpToDate.Value.ToString("MM") & "' or ('" & DtpFrDate.Value.ToString("MM") & "' > '" & DtpToDate.Value.ToString("MM") & "' and (month(WeddingDate) >= '" & DtpFrDate.Value.ToString("MM") & "' or month(WeddingDate) <= '" & DtpToDate.Value.ToString("MM") & "'))) and isnull(cd.de,'')<>'Y' "
                Call SKCREATE(StrStr, MainCon)


                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpFrDate.Value.ToString("MM") & "' and day(DateOfBirth)<" & DtpFrDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                StrStr = "Delete from SKWdate" & Node_Id & " where month(DateOfBirth)='" & DtpToDate.Value.ToString("MM") & "' and day(DateOfBirth)>" & DtpToDate.Value.ToString("dd") & ""
                RSet = conset.SKDATA(StrStr, MainCon)

                ' Union merges both tables and drops rows that are identical in every column.
                ' Sorting on BW puts all 'B' birthday rows before the 'W' wedding rows, each group
                ' ordered by date.
                StrStr = "select 'W' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL from SKWdate" & Node_Id & " Union "
                StrStr = StrStr & " select 'B' BW,Rno,DateOfBirth,CusName,Person,Cuscode,Phone,Cell,EMAIL from SKBdate" & Node_Id & " order by BW,DateOfBirth"
            End If
            ' Runs the query built above. The reader is then consumed row by row to fill LstAll.
            RSet = conset.SKDATA(StrStr, MainCon)


            With LstAll
                ' Clear removes the columns as well as the items, so the headers are added again
                ' on every load.
                Call .Clear()
                .Columns.Add("RNo", 20, HorizontalAlignment.Left)
                If MainForm.rep = 14 Then
                    .Columns.Add("Wedding Day Person Name", 250, HorizontalAlignment.Left)
                ElseIf MainForm.rep = 13 Then
                    .Columns.Add("Birth Day Person Name", 250, HorizontalAlignment.Left)
                ElseIf MainForm.rep = 19 Then
                    .Columns.Add("Birth/Wedding Day Person Name", 250, HorizontalAlignment.Left)
                End If
                ' Zero-width columns stay hidden but still hold sub-items, which keeps later
                ' columns at fixed positions. Email, for example, is filled but not visible.
                .Columns.Add("Sof", 0, HorizontalAlignment.Left)
                .Columns.Add("cof", 0, HorizontalAlignment.Left)
                .Columns.Add("Address", 0, HorizontalAlignment.Left)
                .Columns.Add("Address", 0, HorizontalAlignment.Left)
                .Columns.Add("Address", 0, HorizontalAlignment.Left)
                .Columns.Add("Birth Date", 200, HorizontalAlignment.Left)
                .Columns.Add("Person", 150, HorizontalAlignment.Left)
                .Columns.Add("Mobile", 85, HorizontalAlignment.Left)
                .Columns.Add("Email", 0, HorizontalAlignment.Left)
                .Columns.Add("Category", 0, HorizontalAlignment.Left)
                .Columns.Add("Cuscode", 100, HorizontalAlignment.Left)
                .Columns.Add("Phone", 85, HorizontalAlignment.Left)
                .Columns.Add("Bir/Wed", 50, HorizontalAlignment.Left)
                R = 0
                Do While RSet.Read
                    ' Appending "" turns a DBNull field into an empty string, so each IIf writes
                    ' empty text for null fields.
                    .Items.Add(IIf(RSet.Item("Rno") & "" = "", "", RSet.Item("Rno")))

                    ' The number passed to SubItems.Add becomes the sub-item's text and is
                    ' replaced at once through .Text. Sub-items must be added in column order, so
                    ' 0 is the name, 6 is the date, 8 is the mobile and 13 is Bir/Wed.
                    .Items(R).SubItems.Add(0).Text = IIf(RSet.Item("CusName") & "" = "", "", RSet.Item("CusName"))
                    .Items(R).SubItems.Add(1).Text = ""
                    .Items(R).SubItems.Add(2).Text = ""
                    .Items(R).SubItems.Add(3).Text = ""
                    .Items(R).SubItems.Add(4).Text = ""
                    .Items(R).SubItems.Add(5).Text = ""
                    ' Dates show as day, abbreviated month and year, for example 05/Mar/1990, with
                    ' month names from the current culture.
                    .Items(R).SubItems.Add(6).Text = IIf(RSet.Item("DateOfBirth") & "" = "", "", CDate(RSet.Item("DateOfBirth")).ToString("dd/MMM/yyyy"))
                    .Items(R).SubItems.Add(7).Text = IIf(RSet.Item("Person") & "" = "", "", RSet.Item("Person"))
                    ' The customer's cell number fills the Mobile column, while phone goes to the
                    ' separate Phone column further along.
                    .Items(R).SubItems.Add(8).Text = IIf(RSet.Item("cell") & "" = "", "", RSet.Item("cell"))
                    .Items(R).SubItems.Add(9).Text = IIf(RSet.Item("EMAIL") & "" = "", "", RSet.Item("EMAIL"))
                    .Items(R).SubItems.Add(10).Text = ""
                    .Items(R).SubItems.Add(11).Text = IIf(RSet.Item("CusCode") & "" = "", "", RSet.Item("CusCode"))
                    .Items(R).SubItems.Add(12).Text = IIf(RSet.Item("phone") & "" = "", "", RSet.Item("phone"))
                    .Items(R).SubItems.Add(13).Text = IIf(RSet.Item("BW") & "" = "", "", RSet.Item("BW"))

                    R = R + 1
                Loop
            End With

        End If

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Restores the main form's picture and minimizes this form instead of closing it, then
        ' calls MainForm.ViewSet.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
