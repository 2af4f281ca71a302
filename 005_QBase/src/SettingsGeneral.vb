''' <summary>
''' Shows the general settings and saves each change as soon as the user makes it. Load reads the
''' auto-load flag from My.Settings and three database parameters from TreeData, turning each stored
''' string into a combo box index. Unknown strings fall back to index 0. Each change handler turns
''' the index back into a string and stores it with TreeData.SetDbParam, or sets the flag. EventLock
''' is cleared only at the end of Load, so the handlers ignore the selections Load itself makes.
''' </summary>
Public Class SettingsGeneral

	Private EventLock As Boolean = True

	Private Sub SettingsGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Color.White

		chkAutoloadLastDb.Checked = My.Settings.AppAutoLoadLastDb

		Dim p As String
		p = TreeData.GetDbParamAsString("DecimalPoint")
		' Any value other than "," selects index 0, so a missing or empty parameter shows the "."
		' choice.
		If p = "," Then cbDecimalPoint.SelectedIndex = 1 Else cbDecimalPoint.SelectedIndex = 0

		p = TreeData.GetDbParamAsString("ThousandsSep")
		Select Case p
			Case " " : cbThousandsGrouping.SelectedIndex = 0
			Case "," : cbThousandsGrouping.SelectedIndex = 1
			Case "." : cbThousandsGrouping.SelectedIndex = 2
            Case Else : cbThousandsGrouping.SelectedIndex = 0
		End Select


		p = TreeData.GetDbParamAsString("ImageColDefIconSize")
		Select Case p
			Case "16" : cbIconSize.SelectedIndex = 0
			Case "24" : cbIconSize.SelectedIndex = 1
			Case "32" : cbIconSize.SelectedIndex = 2
			' Unrecognised sizes such as "48" display as 16 until the user picks a size, which
			' then overwrites the stored value.
			Case Else : cbIconSize.SelectedIndex = 0
		End Select

		EventLock = False
	End Sub

	Private Sub chkAutoloadLastDb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoloadLastDb.CheckedChanged
		If EventLock = True Then Return
		My.Settings.AppAutoLoadLastDb = chkAutoloadLastDb.Checked
	End Sub

	Private Sub cbDecimalPoint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDecimalPoint.SelectedIndexChanged
		If EventLock = True Then Return
		Dim p As String
		Select Case cbDecimalPoint.SelectedIndex
			Case 1 : p = ","
			' Index 0 stores ".", matching Load's fallback.
			Case Else : p = "."
		End Select
		TreeData.SetDbParam("DecimalPoint", p, False)
	End Sub

    Private Sub cbThousandsGrouping_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbThousandsGrouping.SelectedIndexChanged
        If EventLock = True Then Return
        Dim p As String
        Select Case cbThousandsGrouping.SelectedIndex
            Case 0 : p = " "
            Case 1 : p = ","
            Case 2 : p = "."
            Case Else : p = " "
        End Select
        TreeData.SetDbParam("ThousandsSep", p, False)
    End Sub


	Private Sub cbIconSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbIconSize.SelectedIndexChanged
		If EventLock = True Then Return
		Dim p As String
		Select Case cbIconSize.SelectedIndex
			Case 0 : p = "16"
			Case 1 : p = "24"
			Case 2 : p = "32"
			Case Else : p = "16"
		End Select
		TreeData.SetDbParam("ImageColDefIconSize", p, False)
	End Sub

	Private Sub Me_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseEnter
		' Takes focus when the pointer enters the form, without needing a click.
		Me.Focus()
	End Sub

End Class
