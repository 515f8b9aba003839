''' <summary>
''' Dark-mode grid (DMDataGridView) that can hold back its painting and freeze its selection:
''' EnablePaint False skips drawing until it is set True again (which repaints), and
''' DisableSelectionChange True keeps the selected cells and rows as they are, whether the user
''' clicks or code selects.
''' </summary>
Public Class MyDataGridView : Inherits DMDataGridView

    Private _EnablePaint As Boolean = True
    Private _DisableSelectionChange As Boolean

    Public Property EnablePaint As Boolean
        Get
            Return _EnablePaint
        End Get
        Set(value As Boolean)
            _EnablePaint = value
            If _EnablePaint Then Invalidate()
        End Set
    End Property

    Public Property DisableSelectionChange As Boolean
        Get
            Return _DisableSelectionChange
        End Get
        Set(value As Boolean)
            _DisableSelectionChange = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Not _EnablePaint Then Exit Sub
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub SetSelectedCellCore(columnIndex As Integer, rowIndex As Integer, selected As Boolean)
        If _DisableSelectionChange Then Exit Sub
        MyBase.SetSelectedCellCore(columnIndex, rowIndex, selected)
    End Sub

    Protected Overrides Sub SetSelectedRowCore(rowIndex As Integer, selected As Boolean)
        If _DisableSelectionChange Then Exit Sub
        MyBase.SetSelectedRowCore(rowIndex, selected)
    End Sub

    Protected Overrides Sub SetSelectedColumnCore(columnIndex As Integer, selected As Boolean)
        If _DisableSelectionChange Then Exit Sub
        MyBase.SetSelectedColumnCore(columnIndex, selected)
    End Sub

End Class
