' Redraws the form's list views when the display settings change: font size, bold, number of
' decimals or row frequency. Font changes go through ResizeFontAndColumns, which sets a Courier
' New font and then auto-sizes every column except the first. Decimal and frequency changes clear
' a list view and rebuild its title and rows before sizing the columns the same way. Each table
' block runs only when its F1, F2 or F3 reference is set, and rebuilds are skipped while
' mblnLoadingForm is True. A small MyMatrix class at the end pairs a name with ToString.
Option Strict On
Option Explicit On 
Imports Engineering.Messages
Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form

#Region "Formularies"

    ''' <summary>
    ''' Applies the selected font size to the three table list views. Each view is hidden and has
    ''' scrolling off while its font and widths change, then it is shown again with scrolling
    ''' restored. A wait cursor is set for the duration.
    ''' </summary>
    Private Sub ResizeTables()
        Dim sngFontSize As Single
        Dim sngOldFontSize As Single

        ' The selected combo item is read as the point size, so the list is expected to hold
        ' numeric entries.
        sngOldFontSize = CSng(cboFontSize.SelectedItem)
        sngFontSize = sngOldFontSize

        If IsNothing(F1) = False Then
            Cursor.Current = Cursors.WaitCursor
            frmNewton.mlvwTable.Hide()
            frmNewton.mlvwTable.Scrollable = False
            ResizeFontAndColumns(sngFontSize, frmNewton.mlvwTable)
            frmNewton.mlvwTable.Scrollable = True
            frmNewton.mlvwTable.Show()
            Cursor.Current = Cursors.Arrow
        End If

        If IsNothing(F2) = False Then
            Cursor.Current = Cursors.WaitCursor
            frmHeun.mlvwTable.Hide()
            frmHeun.mlvwTable.Scrollable = False
            ResizeFontAndColumns(sngFontSize, frmHeun.mlvwTable)
            frmHeun.mlvwTable.Scrollable = True
            frmHeun.mlvwTable.Show()
            Cursor.Current = Cursors.Arrow
        End If

        If IsNothing(F3) = False Then
            Cursor.Current = Cursors.WaitCursor
            frmRK4.mlvwTable.Hide()
            frmRK4.mlvwTable.Scrollable = False
            ResizeFontAndColumns(sngFontSize, frmRK4.mlvwTable)
            frmRK4.mlvwTable.Scrollable = True
            frmRK4.mlvwTable.Show()
            Cursor.Current = Cursors.Arrow
        End If
    End Sub

    ''' <summary>
    ''' The result view is resized in place; unlike the tables, it is not hidden or switched to
    ''' non-scrollable first.
    ''' </summary>
    Private Sub ResizeResults()
        Dim sngFontSize As Single
        Dim sngOldFontSize As Single

        sngOldFontSize = CSng(cboFontSize.SelectedItem)

        sngFontSize = sngOldFontSize
        ResizeFontAndColumns(sngFontSize, Me.lvwResult)
    End Sub

    Private Sub ResizeComparison()
        Dim sngFontSize As Single
        Dim sngOldFontSize As Single

        sngOldFontSize = CSng(cboFontSize.SelectedItem)

        sngFontSize = sngOldFontSize
        ' Scrolling is switched off while the font and widths change and is restored afterwards,
        ' the same pattern used for the table views.
        lvwComparison.Scrollable = False
        ResizeFontAndColumns(sngFontSize, Me.lvwComparison)
        lvwComparison.Scrollable = True
        lvwComparison.Show()
    End Sub

    Private Sub ResizeFontAndColumns(ByVal sngFontSize As Single, ByVal lvw As System.Windows.Forms.ListView)
        ResizeFont(sngFontSize, lvw)
        ResizeColumns(lvw)
    End Sub

    ''' <summary>
    ''' The face is always Courier New, a fixed-width font, at sngFontSize points, and cboBold picks
    ''' bold or regular. The final Byte 0 is the Font constructor's GDI character set argument.
    ''' </summary>
    Private Sub ResizeFont(ByVal sngFontSize As Single, ByVal lvw As System.Windows.Forms.ListView)
        If cboBold.Checked = True Then
            lvw.Font = New Font("Courier New", sngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            lvw.Font = New Font("Courier New", sngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If
    End Sub

    ''' <summary>
    ''' Leaves the first column's width unchanged and sets every later column's Width to -1. In a
    ''' WinForms ListView that sizes the column to its longest item. For example, in a four-column
    ''' view columns 2 to 4 fit their content while column 1 keeps its width. The Integer
    ''' booFirstColumn serves as the first-column flag.
    ''' </summary>
    Private Sub ResizeColumns(ByVal lvw As System.Windows.Forms.ListView)
        Dim mobjColumn As System.Windows.Forms.ColumnHeader
        Dim booFirstColumn As Integer = 0

        For Each mobjColumn In lvw.Columns
            If booFirstColumn = 0 Then
                booFirstColumn = 1
            Else
                mobjColumn.Width = -1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds F's table by writing the title, then adding a row for each step index from 0
    ''' through mtable_global_number_of_steps that divides evenly by the chosen frequency. With 10
    ''' steps and a frequency of 3, that gives rows 0, 3, 6 and 9.
    ''' </summary>
    Private Sub RefreshForm(ByVal F As frmRK4)
        Dim booFirstColumn As Integer = 0
        Dim mobjColumn As System.Windows.Forms.ColumnHeader
        Dim I As Integer

        ' ListView.Clear removes the columns as well as the items, so the title has to be written
        ' again before any rows are added.
        F.lvwTable.Clear()

        MakeTitleForPrinting(F)

        For I = 0 To mtable_global_number_of_steps
            If I Mod CInt(mcboFrequency.SelectedItem) = 0 Then MakeLineForPrinting(F, I)
        Next

        For Each mobjColumn In F.lvwTable.Columns
            If booFirstColumn = 0 Then
                booFirstColumn = 1
            Else
                mobjColumn.Width = -1
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new decimal count rebuilds the result, comparison and table views, but nothing is rebuilt
    ''' during form load.
    ''' </summary>
    Private Sub cboDecimals_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDecimals.SelectedIndexChanged
        If mblnLoadingForm = True Then Exit Sub
        ChangeResultDecimals()
        ChangeComparisonDecimals()
        ChangeTableDecimals()
    End Sub

    Private Sub ChangeResultDecimals()
        ' With no results calculated there is nothing to rebuild, so the view is left as it is.
        If mblnNoResultsCalculated = True Then Exit Sub

        Dim mobjColumn As System.Windows.Forms.ColumnHeader
        Dim booFirstColumn As Integer = 0

        lvwResult.Clear()

        ' These settings are read from mcboBold and mcboFontSize, not from the cboBold and
        ' cboFontSize used by ResizeFont.
        If mcboBold.Checked = True Then
            lvwResult.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwResult.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If


        MakeListViewResultTitle()

        MakeNewListViewResultLines()

        For Each mobjColumn In lvwResult.Columns
            If booFirstColumn = 0 Then
                booFirstColumn = 1
            Else
                mobjColumn.Width = -1
            End If
        Next
    End Sub

    Private Sub ChangeComparisonDecimals()
        ' With no comparison calculated the view is left untouched.
        If mblnNoComparisonCalculated = True Then Exit Sub

        Dim I As Integer
        Dim mobjColumn As System.Windows.Forms.ColumnHeader
        Dim booFirstColumn As Integer = 0

        lvwComparison.Clear()

        If mcboBold.Checked = True Then
            lvwComparison.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwComparison.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If


        MakeListViewComparisonTitle()

        ' Set to NaN before the lines are rebuilt, so the rebuild starts without a value carried
        ' over from an earlier pass.
        mdblLastErrorValue = Double.NaN

        ' Writes one line per step, from 0 through mcompare_global_intWhichStep inclusive.
        For I = 0 To mcompare_global_intWhichStep
            MakeListViewComparisonLine(I)
        Next

        For Each mobjColumn In lvwComparison.Columns
            If booFirstColumn = 0 Then
                booFirstColumn = 1
            Else
                mobjColumn.Width = -1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tables have no separate decimal handling; the full table rebuild is rerun.
    ''' </summary>
    Private Sub ChangeTableDecimals()
        UpdateTables()
    End Sub

    ''' <summary>
    ''' Rebuilds each table whose F reference is set and whose exists flag is True. Every block
    ''' clears the view, writes the title, adds the rows whose index is a multiple of the frequency,
    ''' and then auto-sizes all columns but the first.
    ''' </summary>
    Private Sub UpdateTables()
        If mblnLoadingForm = True Then Exit Sub
        Dim I As Integer
        Dim mobjColumnNewton As System.Windows.Forms.ColumnHeader
        Dim mobjColumnHeun As System.Windows.Forms.ColumnHeader
        Dim mobjColumnRK4 As System.Windows.Forms.ColumnHeader
        Dim booFirstColumn As Integer

        If IsNothing(F1) = False AndAlso mblnfrmNewtonExists = True Then

            Cursor.Current = Cursors.WaitCursor

            frmNewton.mlvwTable.Clear()

            MakeTitleForPrinting(F1)

            For I = 0 To mtable_global_number_of_steps
                If I Mod CInt(mcboFrequency.SelectedItem) = 0 Then MakeLineForPrinting(F1, I)
            Next

            ' The flag is reset before each table so that each table's own first column is the one
            ' left unsized.
            booFirstColumn = 0

            For Each mobjColumnNewton In F1.lvwTable.Columns
                If booFirstColumn = 0 Then
                    booFirstColumn = 1
                Else
                    mobjColumnNewton.Width = -1
                End If
            Next

            Cursor.Current = Cursors.Arrow
        End If

        If IsNothing(F2) = False AndAlso mblnfrmHeunExists = True Then

            Cursor.Current = Cursors.WaitCursor

            frmHeun.mlvwTable.Clear()

            MakeTitleForPrinting(F2)

            For I = 0 To mtable_global_number_of_steps
                If I Mod CInt(mcboFrequency.SelectedItem) = 0 Then MakeLineForPrinting(F2, I)
            Next

            booFirstColumn = 0

            For Each mobjColumnHeun In F2.lvwTable.Columns
                If booFirstColumn = 0 Then
                    booFirstColumn = 1
                Else
                    mobjColumnHeun.Width = -1
                End If
            Next

            Cursor.Current = Cursors.Arrow

        End If

        If IsNothing(F3) = False AndAlso mblnfrmRK4Exists = True Then

            Cursor.Current = Cursors.WaitCursor

            frmRK4.mlvwTable.Clear()

            MakeTitleForPrinting(F3)

            For I = 0 To mtable_global_number_of_steps
                If I Mod CInt(mcboFrequency.SelectedItem) = 0 Then MakeLineForPrinting(F3, I)
            Next

            booFirstColumn = 0

            For Each mobjColumnRK4 In F3.lvwTable.Columns
                If booFirstColumn = 0 Then
                    booFirstColumn = 1
                Else
                    mobjColumnRK4.Width = -1
                End If
            Next

            Cursor.Current = Cursors.Arrow


        End If
    End Sub

    ''' <summary>
    ''' A new frequency changes which step rows appear, so the tables are rebuilt.
    ''' </summary>
    Private Sub cboFrequency_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFrequency.SelectedIndexChanged
        UpdateTables()
    End Sub

    ''' <summary>
    ''' Both close-button helpers pass this form to CloseButton.
    ''' </summary>
    Private Sub DisableCloseButton()
        CloseButton.Disable(Me)
    End Sub

    Private Sub EnableCloseButton()
        CloseButton.Enable(Me)
    End Sub

#End Region

End Class

#Region "Matrices class"
''' <summary>
''' Holds a display name, and ToString returns it, so controls that list MyMatrix objects show that
''' name.
''' </summary>
Public Class MyMatrix

    Public Property MatrixName As String
    Public Sub New(MatrixName As String)
        Me.MatrixName = MatrixName
    End Sub

    Public Overrides Function ToString() As String
        Return MatrixName
    End Function
End Class
#End Region
