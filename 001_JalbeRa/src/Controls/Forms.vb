' Opens forms by type name and switches the Enabled state of a whole control collection.
' FormByName uses CreateObjectInstance to create the form by reflection from the entry assembly,
' makes it an MDI child of owner if one is given, then maximizes and shows it. ToggleControls
' returns a list of states that the caller passes back on the next call to flip each control
' again. GetControlsStates reads the current Enabled values in collection order.
Imports JalbeRa.Core

Namespace Controls
    Public Class Forms

        ''' <summary>
        ''' Every failure is swallowed silently, including an unknown name (CreateInstance returns
        ''' Nothing, so setting MdiParent or calling Show throws) and an owner that isn't an MDI
        ''' container.
        ''' </summary>
        Public Shared Sub FormByName(ByVal strFormName As String, Optional ByVal owner As System.Windows.Forms.Form = Nothing)
            Try
                Dim Form As New System.Windows.Forms.Form

                Form = CType(Forms.CreateObjectInstance(strFormName), System.Windows.Forms.Form)

                If Not IsNothing(owner) Then
                    Form.MdiParent = owner
                End If

                Form.WindowState = System.Windows.Forms.FormWindowState.Maximized

                Form.Show()
            Catch ex As System.Exception

            End Try
        End Sub

        Public Shared Function CreateObjectInstance(ByVal objectName As String) As Object
            Try
                ' A name without a dot gets the entry assembly's name as prefix: "Orders" in an
                ' assembly named App becomes "App.Orders". The type must exist under that full
                ' name in the entry assembly.
                If objectName.LastIndexOf(".") = -1 Then
                    objectName = System.Reflection.Assembly.GetEntryAssembly.GetName.Name & "." & objectName
                End If

                Return System.Reflection.Assembly.GetEntryAssembly.CreateInstance(objectName)
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Function

        Public Shared Function ToggleControls(ByVal controls As Windows.Forms.Control.ControlCollection, Optional originalStates As List(Of Boolean) = Nothing) As List(Of Boolean)

            ' On the first call, with no list, all controls are disabled if every one is enabled;
            ' otherwise all are enabled. The returned list records the new states, so three
            ' enabled controls give False, False, False, and an empty collection takes the disable
            ' branch with an empty list.
            If IsNothing(originalStates) Then
                Dim i As Int16 = 0
                originalStates = New List(Of Boolean)

                For Each ctrl As Windows.Forms.Control In controls
                    If ctrl.Enabled = True Then
                        i += 1
                    End If
                Next

                If i = controls.Count Then
                    For Each ctrl As Windows.Forms.Control In controls
                        ctrl.Enabled = False
                        originalStates.Add(False)
                    Next
                Else
                    For Each ctrl As Windows.Forms.Control In controls
                        ctrl.Enabled = True
                        originalStates.Add(True)
                    Next
                End If

                Return originalStates
            Else
                ' Later calls invert each control against the stored state and update the list in
                ' place. The same list must be passed back, matched to the controls by index, with
                ' at least as many entries as there are controls.
                For i As Integer = 0 To controls.Count - 1
                    controls.Item(i).Enabled = Not originalStates.Item(i)
                    originalStates.Item(i) = Not originalStates.Item(i)
                Next

                Return originalStates
            End If
        End Function

        Public Overloads Shared Function GetControlsStates(ByVal controls As Windows.Forms.Control.ControlCollection) As List(Of Boolean)
            GetControlsStates = New List(Of Boolean)

            For Each ctrl As Windows.Forms.Control In controls
                GetControlsStates.Add(ctrl.Enabled)
            Next
        End Function
    End Class
End Namespace
