' Lets the user browse and edit the entries of the shared oGaiji array (indices 1 to nGaijiCount)
' through a working copy, oGaijiTmp, built on load. Prev and Next move through the entries with
' wraparound. When chkAll is checked they visit every slot; when it is cleared they visit only
' entries with a non-empty Name. The Validating handlers write edits into the copy at the current
' index nGaijiNo. OK writes the copy back to oGaiji and calls SaveGaiji, while Cancel closes and
' leaves oGaiji untouched.
Option Strict On
Option Explicit On 
Public Class frmGaiji

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " 変数宣言"
    ''' <summary>
    ''' Working copy indexed like oGaiji, from 1 to nGaijiCount.
    ''' </summary>
    Private oGaijiTmp() As clsGaiji
    ''' <summary>
    ''' Index of the entry on display; Validating handlers write edits to this slot, so it must
    ''' always point at what the controls show.
    ''' </summary>
    Private nGaijiNo As Integer
#End Region

#Region " イベントプロシージャ"
    Private Sub frmGaiji_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bExist As Boolean
        Dim bSet As Boolean
        Dim nNo As Integer

        nGaijiNo = 1
        ' ReDim allocates elements 0 through nGaijiCount, so slot 0 exists but is never filled or
        ' read.
        ReDim oGaijiTmp(nGaijiCount)
        For nNo = 1 To nGaijiCount
            oGaijiTmp(nNo) = New clsGaiji
            With oGaijiTmp(nNo)
                .Hash = oGaiji(nNo).Hash
                .pic = oGaiji(nNo).pic
                .Name = oGaiji(nNo).Name
                .Text = oGaiji(nNo).Text
                .bOutput = oGaiji(nNo).bOutput
                If .Name <> "" Then bSet = True
            End With
        Next nNo

        ' chkAll starts checked only when no entry has a Name; otherwise the view starts limited
        ' to named entries.
        If bSet Then
            chkAll.Checked = False
        Else
            chkAll.Checked = True
        End If

        '外字がひとつもセットされていない場合はすべて非表示
        bExist = False
        ' In named-only mode the form opens on the lowest-numbered named entry.
        If chkAll.Checked = False Then
            For nNo = 1 To nGaijiCount
                If oGaijiTmp(nNo).Name <> "" Then
                    bExist = True
                    nGaijiNo = nNo
                    Exit For
                End If
            Next
            If Not bExist Then
                Call HideGaiji()
                Exit Sub
            End If
        End If

        Call ShowGaiji(nGaijiNo)
    End Sub

    Private Sub ShowGaiji(ByVal nNo As Integer)
        Dim oGr As System.Drawing.Graphics
        Dim oBmp As System.Drawing.Image
        Dim oGr2 As System.Drawing.Graphics

        ' With no entries there is nothing to index, so the controls are left as they are.
        If nGaijiCount = 0 Then Exit Sub

        With oGaijiTmp(nNo)
            If Not .pic Is Nothing Then
                oBmp = .pic
                oGr = System.Drawing.Graphics.FromImage(oBmp)
                oGr2 = picGaiji.CreateGraphics()
                oGr.Dispose() : oGr2.Dispose()
                picGaiji.Image = .pic
            End If
            txtGaijiName.Text = .Name
            txtGaijiText.Text = .Text
            txtHash.Text = .Hash
            chkOutput.Checked = .bOutput
        End With
    End Sub

    Private Sub HideGaiji()
        txtGaijiName.Text = ""
        txtGaijiText.Text = ""
        txtHash.Text = ""
        chkOutput.Checked = False
        picGaiji.Image = Nothing
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Dim nNo As Integer
        Dim nLastGaijiNo As Integer
        Dim nNext As Integer

        nLastGaijiNo = -1
        nNext = -1

        ' In all mode the index steps down by one and wraps from 1 to nGaijiCount.
        If chkAll.Checked Then
            If nGaijiNo > 1 Then
                nGaijiNo = nGaijiNo - 1
            Else
                nGaijiNo = nGaijiCount
            End If
        Else
            ' The ascending scan leaves nNext at the highest named index below the current one and
            ' nLastGaijiNo at the highest named index overall; with names at 2, 5 and 7, Prev from
            ' 5 gives 2, and from 2 wraps to 7.
            For nNo = 1 To nGaijiCount
                If oGaijiTmp(nNo).Name <> "" Then
                    nLastGaijiNo = nNo
                    If nNo < nGaijiNo Then
                        nNext = nNo
                    End If
                End If
            Next
            If nNext > 0 Then
                nGaijiNo = nNext
            ElseIf nLastGaijiNo > 0 Then
                nGaijiNo = nLastGaijiNo
            Else
                Call HideGaiji()
                Exit Sub
            End If
        End If
        Call ShowGaiji(nGaijiNo)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim nNo As Integer
        Dim nLastGaijiNo As Integer
        Dim nNext As Integer

        nLastGaijiNo = -1
        nNext = -1

        If chkAll.Checked Then
            If nGaijiNo < nGaijiCount Then
                nGaijiNo = nGaijiNo + 1
            Else
                nGaijiNo = 1
            End If
        Else
            ' The descending scan leaves nNext at the lowest named index above the current one and
            ' nLastGaijiNo at the lowest named index; with names at 2, 5 and 7, Next from 5 gives
            ' 7, and from 7 wraps to 2.
            For nNo = nGaijiCount To 1 Step -1
                If oGaijiTmp(nNo).Name <> "" Then
                    nLastGaijiNo = nNo
                    If nNo > nGaijiNo Then
                        nNext = nNo
                    End If
                End If
            Next
            If nNext > 0 Then
                nGaijiNo = nNext
            ElseIf nLastGaijiNo > 0 Then
                nGaijiNo = nLastGaijiNo
            Else
                Call HideGaiji()
                Exit Sub
            End If
        End If
        Call ShowGaiji(nGaijiNo)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing without copying back discards every edit held in oGaijiTmp.
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim nNo As Integer

        ' Each working entry replaces its counterpart in the shared array before SaveGaiji runs.
        For nNo = 1 To nGaijiCount
            oGaiji(nNo) = oGaijiTmp(nNo)
        Next
        Call SaveGaiji()
        Close()
    End Sub

    Private Sub txtGaijiText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGaijiText.Validating
        ' An empty hash box means HideGaiji cleared the display or the entry has no hash, so
        ' nothing is written.
        If txtHash.Text = "" Then Exit Sub
        oGaijiTmp(nGaijiNo).Text = txtGaijiText.Text
    End Sub

    Private Sub chkOutput_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles chkOutput.Validating
        If txtHash.Text = "" Then Exit Sub
        oGaijiTmp(nGaijiNo).bOutput = chkOutput.Checked
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Dim nNo As Integer
        Dim bExist As Boolean

        ' Does nothing while the form is not visible.
        If Not Visible Then Exit Sub

        bExist = False
        ' Switching to named-only mode jumps to the first named entry; switching back to all mode
        ' keeps the current index.
        If chkAll.Checked = False Then
            For nNo = 1 To nGaijiCount
                If oGaijiTmp(nNo).Name <> "" Then
                    bExist = True
                    nGaijiNo = nNo
                    Exit For
                End If
            Next
            If Not bExist Then
                Call HideGaiji()
                Exit Sub
            End If
        End If

        Call ShowGaiji(nGaijiNo)
    End Sub
#End Region
End Class
