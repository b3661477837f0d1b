Imports Xceed.Grid
Imports WomenCalendar.SecurityTextCryptographer.Cryptographer

Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

#Region "Filling of Calendar Cells "

    ''' <summary>
    ''' Sets the cell's comment-area image for the cell chosen by the shared GridIndex, RowIndex and
    ''' CellIndex fields, so those must already point at the cell whose flags sit at
    ''' intCellIndexInCells.
    ''' </summary>
    Private Sub FillCellsComment(ByVal intCellIndexInCells As Integer)

        ' Flags are checked in a fixed priority: BadDay, then BoyDay, then GirlDay. Each flag
        ' needs its own checkbox and ckbBloodDays to be checked. Otherwise image 0 is used.
        If m_Cells(intCellIndexInCells).blnWhatIsDay(Array.IndexOf(m_Cells(intCellIndexInCells).strWhatIsDay, "BadDay")) And Me.ckbBadDays.Checked And Me.ckbBloodDays.Checked Then
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackgroundImage = Me.imgComment.Images(3)
        ElseIf m_Cells(intCellIndexInCells).blnWhatIsDay(Array.IndexOf(m_Cells(intCellIndexInCells).strWhatIsDay, "BoyDay")) And Me.ckbBoy.Checked And Me.ckbBloodDays.Checked Then
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackgroundImage = Me.imgComment.Images(2)
        ElseIf m_Cells(intCellIndexInCells).blnWhatIsDay(Array.IndexOf(m_Cells(intCellIndexInCells).strWhatIsDay, "GirlDay")) And Me.ckbGirl.Checked And Me.ckbBloodDays.Checked Then
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackgroundImage = Me.imgComment.Images(1)
        Else
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackgroundImage = Me.imgComment.Images(0)  'Display Blank
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Finds the cell showing CellDate and stores its grid, row, column and m_Cells index in the
    ''' shared fields used by the drawing code.
    ''' </summary>
    Private Sub SearchIndexCellInDate(ByVal CellDate As Date)
        Dim intIndx As Integer

        For intIndx = 0 To UBound(m_Cells) - 1
            If Not IsNothing(m_Cells(intIndx)) Then
                If Not IsNothing(m_Cells(intIndx).dtCellDate) And IsDate(m_Cells(intIndx).dtCellDate) Then
                    If m_Cells(intIndx).dtCellDate = CellDate Then
                        GridIndex = m_Cells(intIndx).intParentGridIndex
                        RowIndex = m_Cells(intIndx).intCellIndexRow
                        CellIndex = m_Cells(intIndx).intCellIndexCol
                        CellIndexInCells = intIndx
                        Exit For
                    End If
                End If
            End If
            ' A miss leaves CellIndexInCells at -1, because a match leaves the loop through Exit
            ' For before this line. Callers test for -1.
            CellIndexInCells = -1

        Next
    End Sub

End Class

''' <summary>
''' Holds per-cell data: position, date, cycle day and day-type flags.
''' </summary>
Public Class clsCellGridInfo
    Public intCellValue As Short = 0
    Public intCellIndexRow As Short = 0
    Public intCellIndexCol As Short = 0
    Public intParentGridIndex As Short = 0
    Public dtCellDate As Date
    Public intCellMonth As Short = 0
    Public intCellYear As Short = 0
    ''' <summary>
    ''' blnWhatIsDay and strWhatIsDay are parallel arrays of ten entries, so a flag is found by name
    ''' through Array.IndexOf on strWhatIsDay. Index 9 is "Comment".
    ''' </summary>
    Public blnWhatIsDay() As Boolean = {False, False, False, False, False, False, False, False, False, False}   '(0) - 50:50,  (1) - FirstDay (2) - First Future Day,        (3) - FreeSex
    '(4) -BadDay,      (5) - BabyDay           (6) - Ovulazia                       (7) - BoyDay       (8) - GirlDay
    Public strWhatIsDay() As String = {"50_50Day", "FirstDay", "FirstFutureDay", "FreeSex", "BadDay", "BabyDay", "OvulaziaDay", "BoyDay", "GirlDay", "Comment"}
    ''' <summary>
    ''' Day number within the cycle, shown in the status label on hover.
    ''' </summary>
    Public intZiklDay As Integer = 0
End Class
