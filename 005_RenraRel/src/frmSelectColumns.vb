' Lets the user choose which columns stay visible from a checked list, and remembers the window
' size and the chosen set under keys built from StoredProcedureName and StoredProcedureDsId, so
' both must be set before the form loads. On load the saved size is restored, and the title count
' and the select-all box are synced to the list. On close the size is saved again. Each item check
' defers a title refresh and a select-all resync until the new state is applied. OK stores the
' checked item values as one pipe-delimited string, while Cancel only closes.
Option Strict Off
Option Explicit On

Public Class frmSelectColumns

    Private sStoredProcedureName As String
    Public Property StoredProcedureName() As String
        Get
            StoredProcedureName = sStoredProcedureName
        End Get
        Set(ByVal Value As String)
            sStoredProcedureName = Value
        End Set
    End Property

    Private sStoredProcedureDsId As String
    Public Property StoredProcedureDsId() As String
        Get
            StoredProcedureDsId = sStoredProcedureDsId
        End Get
        Set(ByVal Value As String)
            sStoredProcedureDsId = Value
        End Set
    End Property


    Private Sub frmSelectColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.MinimumSize = New Size(300, 300)
            ' The size is stored per form name, procedure and data set id. An empty value falls
            ' back to the 300-pixel minimum, and any other text is converted implicitly to a
            ' number, which Option Strict Off allows.
            Dim sHeigth As String = Trim(JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & StoredProcedureName & "_" & StoredProcedureDsId & ".Width", ""))
            Me.Width = IIf(sHeigth = "", Me.MinimumSize.Width, sHeigth)
            sHeigth = Trim(JalbeRa.Core.VelroroRegistry.GetVelroroParameter(Me.Name & "." & StoredProcedureName & "_" & StoredProcedureDsId & ".Height", ""))
            Me.Height = IIf(sHeigth = "", Me.MinimumSize.Height, sHeigth)

            SetUI()
            cbSelectDeselectAllInitSet()
            ' Called with no sender or event args just to queue the initial title count and
            ' select-all state for the items already in the list.
            cklbColumns_ItemCheck(Nothing, Nothing)
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.Load")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, whether by OK, Cancel or the window's own close button, so the size is
    ''' kept even when the selection is discarded.
    ''' </summary>
    Private Sub frmSelectColumns_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & StoredProcedureName & "_" & StoredProcedureDsId & ".Height", Me.Height)
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(Me.Name & "." & StoredProcedureName & "_" & StoredProcedureDsId & ".Width", Me.Width)
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.FormClosing")
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' Persists the selection before closing, since the list's check states are read
            ' directly from the control.
            DGVVisibleColumns()
            Me.Close()
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.btnOK_Click")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.btnCancel_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Joins the trimmed Value of each checked StrValueText item in list order, with a leading and
    ''' trailing pipe. For example, checked values Id and Name give |Id|Name|, and nothing checked
    ''' stores an empty string. Unlike the size keys, this key has no form name prefix.
    ''' </summary>
    Private Sub DGVVisibleColumns()
        Try
            Dim sReturn As String = ""
            With Me.cklbColumns
                For i As Integer = 0 To .Items.Count - 1
                    If .GetItemChecked(i) Then
                        sReturn = sReturn & "|" & Trim(CType(.Items(i), JalbeRa.Core.StrValueText).Value)
                    End If
                Next i
            End With
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(StoredProcedureName & "_" & StoredProcedureDsId & "_dgvPermanentVisibleColumns", sReturn & IIf(Trim(sReturn) <> "", "|", ""))
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.DGVVisibleColumns")
        End Try
    End Sub

    Protected Overrides Sub SetUI()
        Try

            MyBase.SetUI()
            With ResMan
                Me.Text = .GetResourceString("VisibleColumns", "Rodomi stulpeliai")
                cbSelectDeselectAll.Text = .GetResourceString("SelectDeselectAll", "Pažymėti visus / Atžymėti visus")
            End With
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmProductionProfitabilityReport.SetUI")
        End Try
    End Sub

    Private Sub cklbColumns_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles cklbColumns.ItemCheck
        Try
            ' ItemCheck fires before the item's check state actually changes, so the title update
            ' is posted with BeginInvoke to run afterwards and count the new state. For example,
            ' ticking a fourth of five items shows a count of 4 against 5.
            Me.BeginInvoke(New MethodInvoker(Sub()
                                                 Me.Text = ResMan.GetResourceString("VisibleColumns", "Rodomi stulpeliai") & " (" &
                                                                cklbColumns.CheckedItems.Count.ToString() & " " &
                                                                ResMan.GetResourceString("PageSeparator", "iš") & " " &
                                                                cklbColumns.Items.Count.ToString() & ")"
                                             End Sub))

            ' Queued after the title update for the same reason: the select-all box must reflect
            ' the check state after the change.
            Me.BeginInvoke(New MethodInvoker(Sub() cbSelectDeselectAllInitSet()))
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns." & sender.name & "_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the select-all box only when every item is checked, and unchecks it for an empty
    ''' list.
    ''' </summary>
    Private Sub cbSelectDeselectAllInitSet()
        Try
            With Me.cklbColumns
                ' Tag "n" makes cbSelectDeselectAll_CheckedChanged ignore this programmatic
                ' change. Without it, unchecking the box while 3 of 5 items are checked would
                ' uncheck all five.
                Me.cbSelectDeselectAll.Tag = "n"
                If .Items.Count = 0 Then
                    Me.cbSelectDeselectAll.Checked = False
                Else
                    Me.cbSelectDeselectAll.Checked = (.CheckedItems.Count = .Items.Count)
                End If
                Me.cbSelectDeselectAll.Tag = ""
            End With
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns.cbSelectDeselectAllInitSet")
        End Try
    End Sub

    Private Sub cbSelectDeselectAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSelectDeselectAll.CheckedChanged
        Try
            If TypeOf sender Is Windows.Forms.CheckBox Then
                With Me.cklbColumns
                    Dim cbSender As System.Windows.Forms.CheckBox = CType(sender, System.Windows.Forms.CheckBox)
                    ' Skips changes made by cbSelectDeselectAllInitSet, so only a user click
                    ' applies the box's state to every item.
                    If cbSender.Tag = "n" Then Exit Sub
                    ' Each SetItemChecked raises ItemCheck, which queues its own title and
                    ' select-all refresh. The last one leaves the box matching the list.
                    For i As Integer = 0 To .Items.Count - 1
                        If cbSender.Checked Then
                            .SetItemChecked(i, True)
                        Else
                            .SetItemChecked(i, False)
                        End If
                    Next
                End With
            End If
        Catch objException As Exception
            JalbeRa.Core.Exception.ExceptionMessage(objException.Message, "frmSelectColumns." & sender.name & "_CheckedChanged")
        End Try
    End Sub


End Class
