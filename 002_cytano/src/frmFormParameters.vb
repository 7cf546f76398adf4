' A settings dialog that lets the user toggle per-form options and open a column-hiding dialog for
' a grid. The constructor can hide every control and then re-show them top to bottom according to
' a flag array. Load localizes the captions, positions the dialog around a point, and then reads
' the saved checkbox states. Closing writes them back. Only visible checkboxes are read or stored,
' under keys built from command-line argument 6 and the owner form's name.
Imports JalbeRa.Core
Imports RenraRel
Imports System.Globalization

Public Class frmFormParameters
	Private loc As New Point
	Private Sub FrmFormParameters_Load(sender As frmFormParameters, e As EventArgs) Handles Me.Load
		Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(ResMan.Culture, False)
		Text = ResMan.GetResourceString(Name)
		For Each ctl As Control In Controls
			' Controls with no resource string keep their designer text.
			If ResMan.GetResourceString(ctl.Name) <> "" Then ctl.Text = ResMan.GetResourceString(ctl.Name)
		Next
		loc = loc
		' An omitted point arrives as (0,0), which equals Nothing, so the dialog centres on the
		' owner; an owner at (100,50) sized 800x600 gives (500,350).
		If loc = Nothing Then loc = New Point(Owner.Location.X + Owner.Width / 2, Owner.Location.Y + Owner.Height / 2)
		' If the dialog cannot be centred on the point without going past the left or top edge, it
		' falls back to the owner's top-left corner; a 400x300 dialog with point (150,400) fails
		' because 150 < 200.
		If loc.X < Width / 2 Or loc.Y < Height / 2 Then
			Location = Owner.Location
		Else
			Location = New Point(loc.X - Width / 2, loc.Y - Height / 2)
		End If
		' Must run after the constructor has set visibility, because FromReg skips hidden
		' checkboxes.
		FromReg()
	End Sub

	Private gridColumns As DataGridViewColumnCollection
	Private ic() As Integer
	Public Sub New(columns As DataGridViewColumnCollection, Optional ignoreColumns() As Integer = Nothing,
				   Optional loc As Point = Nothing, Optional showParameters() As Boolean = Nothing)
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		If IsNothing(columns) Then
			gridColumns = Nothing
			' With no columns the hide-columns dialog has nothing to work on, so its button is
			' disabled.
			BHideShowTableColumns.Enabled = False
		Else
			gridColumns = columns
		End If
		ic = ignoreColumns
		Me.loc = loc
		If Not IsNothing(showParameters) Then
			Dim parameters As New List(Of Control)
			For Each ctl As Control In Controls
				parameters.Add(ctl)
				ctl.Visible = False
			Next
			' Exchange sort by Y ascending, so that index k of showParameters refers to the k-th
			' control from the top.
			For i = 0 To parameters.Count - 2
				For j = i + 1 To parameters.Count - 1
					If parameters(i).Location.Y > parameters(j).Location.Y Then
						Dim sw = parameters(j)
						parameters(j) = parameters(i)
						parameters(i) = sw
					End If
				Next
			Next

			Dim k = 0
			For Each item In parameters
				' Controls beyond the end of the flag array stay hidden; with 6 controls and 4
				' flags, the bottom two remain invisible.
				If showParameters.Count <= k Then Exit For
				item.Visible = showParameters(k)
				k += 1
			Next
		End If
	End Sub
	Private Sub Me_FormClosing(sender As frmFormParameters, e As FormClosingEventArgs) Handles Me.FormClosing
		ToReg()
	End Sub
	''' <summary>
	''' Writes each visible checkbox under "{arg6}_{OwnerName}_Setting", which needs at least seven
	''' command-line arguments; the owner frmMainCytaNo is excluded from saving, and also from
	''' loading in FromReg.
	''' </summary>
	Private Sub ToReg()
		If Owner.Name = "frmMainCytaNo" Then Exit Sub
		If CbFillFormAfterChangingSettings.Visible Then _
			VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_FillFormAfterChangingSettings", Environment.GetCommandLineArgs(6), Owner.Name),
									  Variables.GetProperBooleanValue(CbFillFormAfterChangingSettings.Checked))
		If CbFillFormAfterOpeningIt.Visible Then _
			VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_FillFormAfterOpeningIt", Environment.GetCommandLineArgs(6), Owner.Name),
									  Variables.GetProperBooleanValue(CbFillFormAfterOpeningIt.Checked))
		If CbOpenFormOnApplicationStart.Visible Then _
			VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_OpenFormOnApplicationStart", Environment.GetCommandLineArgs(6), Owner.Name),
									  Variables.GetProperBooleanValue(CbOpenFormOnApplicationStart.Checked))
		If CbCloseApplicationWhenFinished.Visible Then _
			VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_CloseApplicationWhenFinished", Environment.GetCommandLineArgs(6), Owner.Name),
									  Variables.GetProperBooleanValue(CbCloseApplicationWhenFinished.Checked))
		If CbOpenTemplateWindows.Visible Then _
			VelroroRegistry.SetVelroroParameter(String.Format("{0}_{1}_OpenTemplateWindows", Environment.GetCommandLineArgs(6), Owner.Name),
									  Variables.GetProperBooleanValue(CbOpenTemplateWindows.Checked))
	End Sub
	''' <summary>
	''' A missing key yields the default 0, which CBool turns into False, so the checkbox starts
	''' unchecked.
	''' </summary>
	Private Sub FromReg()
		If Owner.Name = "frmMainCytaNo" Then Exit Sub
		If CbFillFormAfterChangingSettings.Visible Then _
			CbFillFormAfterChangingSettings.Checked = Variables.GetProperBooleanValue(
				CBool(VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_FillFormAfterChangingSettings", Environment.GetCommandLineArgs(6), Owner.Name), 0)))
		If CbFillFormAfterOpeningIt.Visible Then _
			CbFillFormAfterOpeningIt.Checked = Variables.GetProperBooleanValue(
				CBool(VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_FillFormAfterOpeningIt", Environment.GetCommandLineArgs(6), Owner.Name), 0)))
		If CbOpenFormOnApplicationStart.Visible Then _
			CbOpenFormOnApplicationStart.Checked = Variables.GetProperBooleanValue(
				CBool(VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_OpenFormOnApplicationStart", Environment.GetCommandLineArgs(6), Owner.Name), 0)))
		If CbCloseApplicationWhenFinished.Visible Then _
			CbCloseApplicationWhenFinished.Checked = Variables.GetProperBooleanValue(
				CBool(VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_CloseApplicationWhenFinished", Environment.GetCommandLineArgs(6), Owner.Name), 0)))
		If CbOpenTemplateWindows.Visible Then _
			CbOpenTemplateWindows.Checked = Variables.GetProperBooleanValue(
				CBool(VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_OpenTemplateWindows", Environment.GetCommandLineArgs(6), Owner.Name), 0)))
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BHideShowTableColumns.Click
		' The dialog is handed the same columns, ignore list and point, and is disposed once its
		' modal session ends.
		Using fhc As New frmHideColumns(gridColumns, ic, loc)
			fhc.ShowDialog(Me)
		End Using

	End Sub
End Class
