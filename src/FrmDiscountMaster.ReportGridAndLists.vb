' Drives the discount master form's report grid and its chain of checkable filter lists, all from
' the keyboard. In the report grid, Ctrl+P prints a preview, F4 saves an Excel file and opens it
' in Excel, and Escape hides the grid. On each filter list, Enter calls FillDatas(True) and moves
' focus to the next list in a fixed chain: Designer, Brand, Design, Style, Colour, then TxtRange.
' Size moves to Branch instead. When the next list has a single item, that item is checked and its
' Enter handler runs at once. F1 reloads a list through FillListView on MainCon, and
' BackColorSk(sender, 1 or 0) marks a list as focused or unfocused.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The report grid's shortcuts are Ctrl+P to print, F4 to export and open in Excel, and Escape
    ''' to close.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Windows.Forms.Keys.P And e.Modifiers = Windows.Forms.Keys.Control Then
            Dim PrintHdr, PrintCmp As String

            PrintHdr = ""
            PrintCmp = ""
            ' The header carries the current date as day, abbreviated month name and four-digit
            ' year.
            PrintHdr = "DiscMaster AS ON " & Now().ToString("dd/MMM/yyyy")

            ' PrintDocument margins are in hundredths of an inch, so the left margin is half an
            ' inch and the top and bottom margins are one inch each.
            With MsfReport.PrintParameters
                With .PrintDocument
                    With .DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End With
                End With
            End With


            ' The flags are added together, which combines them: the page is fitted and the setup,
            ' print and preview dialogs are shown. In the footer, the two tabs shift the text
            ' along and the grid fills {0} and {1} with the page number and page count.
            MsfReport.PrintGrid("DiscMaster", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, PrintHdr, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then

            ' FD_FileName stays empty when the dialog is cancelled, and the check below relies on
            ' that.
            Dim FD As New SaveFileDialog
            Dim FD_FileName As String = ""
            FD.Filter = "(*.xls)|*.xls"

            If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
                FD_FileName = FD.FileName
            End If
            FD.Dispose()

            ' A cancelled dialog or a blank name stops here, before any file is written.
            If Trim(FD_FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells writes the header rows and columns along with the data.
            MsfReport.SaveExcel(FD_FileName, "DiscMaster", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' Excel is started late-bound through COM. If it is missing, the file saved above
            ' stays on disk and only the open step is skipped.
            Dim xlObj As Object
            Try
                xlObj = CreateObject("Excel.Application")
            Catch ex As Exception
                xlObj = Nothing
            End Try
            If xlObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. " & _
                   "This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' This opens the file just written and makes the Excel window visible to the user.
            xlObj.Workbooks.Open(FD_FileName)
            xlObj.Visible = True

        ElseIf e.KeyCode = Windows.Forms.Keys.Escape Then
            ' Hiding the grid is the only way out of the report view handled here.
            MsfReport.Visible = False
        End If

    End Sub

    Private Sub LstDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Enter
        ' Every list in this chain highlights itself on Enter with 1 and resets on Leave with 0.
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesigner.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' FillDatas(True) runs before the lists are touched. The four lists after this one are
            ' loaded only when empty, so checks made on an earlier pass survive a second Enter.
            FillDatas(True)
            If LstBrand.Items.Count <= 0 Then LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstDesign.Items.Count <= 0 Then LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstStyle.Items.Count <= 0 Then LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            If LstColour.Items.Count <= 0 Then LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
            ' If only one brand exists, it is checked automatically and the Brand handler is
            ' called directly with the same key event, so the Enter carries on down the chain.
            ' Otherwise the user picks from the list.
            If LstBrand.Items.Count = 1 Then
                LstBrand.Items(0).Checked = True
                LstBrand_KeyDown(LstBrand, e)
            Else
                LstBrand.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 lists customers whose category contains SMITH, VENDOR or DEALER and whose de flag
            ' is not 'Y'.
            LstDesigner = FillListView(LstDesigner, 550, "select CusName Name,cuscode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", MainCon, "NO")
        End If
    End Sub

    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSize.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' The Branch shortcut triggers at exactly two items and checks the first item. The
            ' other lists trigger at one item.
            If LstBranch.Items.Count = 2 Then
                LstBranch.Items(0).Checked = True
                LstBranch_KeyDown(LstBranch, e)
            Else
                LstBranch.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' This reload passes an empty final argument, where the other lists pass "NO".
            LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "")
        End If
    End Sub

    Private Sub LstSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesigner.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' These SelectedIndexChanged handlers are empty. Selection changes do nothing, and all work
    ''' happens on Enter and F1.
    ''' </summary>
    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged
    End Sub

    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged
    End Sub

    Private Sub LstSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSize.SelectedIndexChanged
    End Sub

    Private Sub LstBrand_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstBrand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBrand.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Each Enter first refreshes through FillDatas(True), then applies the same
            ' single-item check to the next list, Design.
            FillDatas(True)
            If LstDesign.Items.Count = 1 Then
                LstDesign.Items(0).Checked = True
                LstDesign_KeyDown(LstDesign, e)
            Else
                LstDesign.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 replaces the list with whatever FillListView returns for active tag types.
            LstBrand = FillListView(LstBrand, 550, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstBrand_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBrand.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstBrand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstBrand.SelectedIndexChanged
    End Sub

    Private Sub LstDesign_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesign.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstDesign.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' With one design, the Enter cascades on to Style; otherwise focus stops on the Style
            ' list.
            FillDatas(True)
            If LstStyle.Items.Count = 1 Then
                LstStyle.Items(0).Checked = True
                LstStyle_KeyDown(LstStyle, e)
            Else
                LstStyle.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            LstDesign = FillListView(LstDesign, 550, "select DesignName Name,DesignCode Code from DesignMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstDesign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstDesign.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstDesign_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesign.SelectedIndexChanged
    End Sub

    Private Sub LstStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStyle.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' With one style, the Enter cascades on to Colour; otherwise focus stops on the Colour
            ' list.
            FillDatas(True)
            If LstColour.Items.Count = 1 Then
                LstColour.Items(0).Checked = True
                LstColour_KeyDown(LstColour, e)
            Else
                LstColour.Focus()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            LstStyle = FillListView(LstStyle, 550, "select StyleName Name,StyleCode Code from StyleMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStyle.SelectedIndexChanged
    End Sub

    Private Sub LstColour_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstColour_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstColour.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Colour ends the list chain, so after the refresh, focus goes to the range text box
            ' instead of another list.
            FillDatas(True)
            TxtRange.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' Inactive colours, those with active set to 'N', are left out. A NULL active value
            ' counts as active because of isnull.
            LstColour = FillListView(LstColour, 550, "select ColourName Name,ColourCode Code from ColourMaster where isnull(active,'')<>'N' order by Name", MainCon, "NO")
        End If
    End Sub

    Private Sub LstColour_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstColour.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' This handler is empty, like the other SelectedIndexChanged handlers in this file.
    ''' </summary>
    Private Sub LstColour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstColour.SelectedIndexChanged
    End Sub

    Private Sub LstDesigner_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstDesigner.SelectedIndexChanged
    End Sub

End Class
