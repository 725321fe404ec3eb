Imports System.ComponentModel

''' <summary>
''' Partial class whose year, age and format properties are filled only by btnOK_Click, so callers
''' should read them after the dialog returns OK.
''' </summary>
Public Class frmCalendar

    Private _showAge As Boolean

    Public Property ShowAge() As Boolean
        Get
            Return _showAge
        End Get
        Set(ByVal value As Boolean)
            _showAge = value
        End Set
    End Property
    ''' <summary>
    ''' When the age box is empty, _birth keeps its earlier value, which is 0 the first time, and
    ''' ShowAge is forced to False.
    ''' </summary>
    Private _birth As Integer

    Public Property Birth() As Integer
        Get
            Return _birth
        End Get
        Set(ByVal value As Integer)
            _birth = value
        End Set
    End Property
    Private _startYear As Integer

    Public Property StartYear() As Integer
        Get
            Return _startYear
        End Get
        Set(ByVal value As Integer)
            _startYear = value
        End Set
    End Property
    ''' <summary>
    ''' Set only when mtbEnd has text. Unlike the start year, an empty box gets no current-year
    ''' default, so the earlier value, 0 at first, stays.
    ''' </summary>
    Private _endYear As Integer

    Public Property EndYear() As Integer
        Get
            Return _endYear
        End Get
        Set(ByVal value As Integer)
            _endYear = value
        End Set
    End Property
    ''' <summary>
    ''' 1 means PDF was chosen and 0 means Word.
    ''' </summary>
    Public Property OutPutFormat As Integer

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

    ''' <summary>
    ''' Reads each box on its own. An empty age box turns ShowAge off even when chbAge is ticked,
    ''' and an empty start box becomes the current year.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        _showAge = chbAge.Checked
        '单独判断年龄
        If mtbAge.Text <> "" Then
            _birth = Integer.Parse(mtbAge.Text)
        Else
            _showAge = False
        End If
        '单独判断起始年
        If mtbStart.Text <> "" Then
            _startYear = Integer.Parse(mtbStart.Text)
        Else
            _startYear = DateTime.Now.Year
        End If
        '单独判断截止年
        If mtbEnd.Text <> "" Then
            _endYear = Integer.Parse(mtbEnd.Text)
        End If
        If rbtnPDF.Checked Then
            OutPutFormat = 1
        Else
            OutPutFormat = 0
        End If
        DialogResult = System.Windows.Forms.DialogResult.OK
        Hide()
    End Sub

    ''' <summary>
    ''' chbAge starts checked, so the age box starts enabled.
    ''' </summary>
    Private Sub chbAge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbAge.CheckedChanged
        mtbAge.Enabled = chbAge.Checked
    End Sub

    ''' <summary>
    ''' The four Leave and Validating handlers share one rule. When both boxes parse and end is
    ''' below start, end is copied from start: start 2020 with end 2018 makes end 2020. If either
    ''' box fails to parse, the exception is swallowed and the text stays. e.Cancel is never set, so
    ''' focus always moves on.
    ''' </summary>
    Private Sub mtbEnd_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbEnd.Validating
        Try
            If Integer.Parse(mtbEnd.Text) < Integer.Parse(mtbStart.Text) Then
                mtbEnd.Text = mtbStart.Text
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mtbEnd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbEnd.Leave
        Try
            If Integer.Parse(mtbEnd.Text) < Integer.Parse(mtbStart.Text) Then
                mtbEnd.Text = mtbStart.Text
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Also checked when leaving start, since raising start after end is typed can put end below
    ''' it.
    ''' </summary>
    Private Sub mtbStart_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtbStart.Leave
        Try
            If Integer.Parse(mtbEnd.Text) < Integer.Parse(mtbStart.Text) Then
                mtbEnd.Text = mtbStart.Text
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mtbStart_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtbStart.Validating
        Try
            If Integer.Parse(mtbEnd.Text) < Integer.Parse(mtbStart.Text) Then
                mtbEnd.Text = mtbStart.Text
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
