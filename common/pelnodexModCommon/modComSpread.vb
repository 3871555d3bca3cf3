' The maker's common library (pelnodexModCommon), written here from what talreTia calls of it.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports FarPoint.Win.Spread
Imports pelnodexModCommon.modCommon

Namespace pelnodexModComSpread

    ''' <summary> The maker's helpers for grids: cells by column tag, printing, search and selection. </summary>
    Public Module modComSpread

        ''' <summary> The cell of row in the column whose tag is columnTag. </summary>
        Public Function CellX(sheet As SheetView, row As Integer, columnTag As String) As Cell
            Return sheet.Cells(row, sheet.Columns(columnTag).Index)
        End Function

        ''' <summary> Prints sheet sheetIndex of target; a failure is shown, not thrown. </summary>
        <Extension>
        Public Sub SafePrint(spread As FpSpread, target As FpSpread, sheetIndex As Integer)
            Try
                target.PrintSheet(sheetIndex)
            Catch ex As Exception
                Msg("인쇄하지 못했습니다." & vbCrLf & ex.Message, MessageBoxButtons.OK, 4)
            End Try
        End Sub

        ''' <summary>
        ''' Asks for a text and makes the first row whose cell in column contains it the active row.
        ''' </summary>
        Public Sub SprSearchShow(spread As FpSpread, sheetIndex As Integer, column As Integer, title As String)
            Dim text As String = InputBox(title & " 검색", title)
            If text = "" Then Exit Sub
            Dim sv As SheetView = spread.Sheets(sheetIndex)
            For r As Integer = 0 To sv.RowCount - 1
                If (sv.Cells(r, column).Text & "").IndexOf(text, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    sv.ClearSelection()
                    sv.SetActiveCell(r, column)
                    Exit Sub
                End If
            Next
            Msg("'" & text & "' 을(를) 찾지 못했습니다.", MessageBoxButtons.OK, 1)
        End Sub

        ''' <summary>
        ''' Makes the right-clicked cell active, unless it lies in the block already selected, which is
        ''' then kept for the context menu.
        ''' </summary>
        Public Sub SetActiveCell_RClick(spread As FpSpread, e As CellClickEventArgs)
            Dim sv As SheetView = spread.ActiveSheet
            If sv.SelectionCount > 0 AndAlso sv.IsSelected(e.Row, e.Column) Then Exit Sub
            sv.ClearSelection()
            sv.SetActiveCell(e.Row, e.Column)
        End Sub

        ''' <summary> True while more than one row is selected on the sheet. </summary>
        Public Function IsBlockedSpread(spread As FpSpread, sheetIndex As Integer) As Boolean
            Dim sv As SheetView = spread.Sheets(sheetIndex)
            Return sv.SelectionCount > 1 OrElse (sv.SelectionCount = 1 AndAlso sv.GetSelection(0).RowCount > 1)
        End Function

    End Module

End Namespace
