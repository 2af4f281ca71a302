' Holds shared helpers for the forms: Mono fixes for tool strip clicks and data-bound grid combo
' cells, shell launching, folder creation, color, hotkey text, and yes/no and percent conversions.
' The largest part is a pair of converters for a column's list of allowed values.
' GetMachineValidationStr turns what the user types into culture-neutral text joined by "|", and
' GetLegibleValidationStr turns that text back into the column's display format. Both read the
' column's settings from a column-info DataRow and the decimal point from TreeData's database
' parameters. Failure is mostly reported by a False, a zero or a marker string rather than by an
' exception.
Imports System.Drawing.Imaging
Imports qbInteraction
Imports System.Runtime.InteropServices

Friend Class CommonFunctionsHelper

    ''' <summary>
    ''' Clicks a strip's item as its strip's ItemClicked handlers expect: ToolStripItem.PerformClick
    ''' raises ItemClicked on .NET but only the item's Click under Mono, so the strip's own
    ''' OnItemClicked is called instead.
    ''' </summary>
    Friend Shared Sub PerformItemClick(ByVal item As ToolStripItem)
        ' Without an Owner there is no strip to raise ItemClicked on, and disabled items are
        ' skipped.
        If item.Owner Is Nothing OrElse Not item.Enabled Then Exit Sub
        ' OnItemClicked is protected, so it is reached through reflection; MethodInfo.Invoke
        ' dispatches virtually, so an override in the owner's class runs too.
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(item.Owner, New Object() {New ToolStripItemClickedEventArgs(item)})
    End Sub

    ''' <summary>
    ''' A combo cell bound to a data source stores the ValueMember value of the chosen item and shows
    ''' its DisplayMember text on .NET; Mono's stores the text and shows the value. These two turn the
    ''' one into the other where Mono left it, and do nothing on .NET.
    ''' </summary>
    Friend Shared Sub ComboCellStoreItemValue(ByVal cell As DataGridViewCell)
        Dim cb As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
        ' Runs only when the cell holds a String, the form Mono leaves; DataSource must be an
        ' IList of DataRowView, such as a DataView, or the cast throws.
        If cb Is Nothing OrElse cb.DataSource Is Nothing OrElse Not TypeOf cb.Value Is String Then Exit Sub
        For Each drv As DataRowView In CType(cb.DataSource, IList)
            ' The first row whose DisplayMember text matches wins, so duplicate display texts map
            ' to the first row's value; no match leaves the value unchanged.
            If drv(cb.DisplayMember).ToString = cb.Value.ToString Then cb.Value = drv(cb.ValueMember) : Exit Sub
        Next
    End Sub
    Friend Shared Sub ComboCellShowItemText(ByVal cell As DataGridViewCell, ByVal e As DataGridViewCellFormattingEventArgs)
        Dim cb As DataGridViewComboBoxCell = TryCast(cell, DataGridViewComboBoxCell)
        ' Only a non-string value is swapped for its text; a string value is taken to be display
        ' text already.
        If cb Is Nothing OrElse cb.DataSource Is Nothing OrElse e.Value Is Nothing OrElse TypeOf e.Value Is String Then Exit Sub
        For Each drv As DataRowView In CType(cb.DataSource, IList)
            ' Equals compares boxed values, so the cell value must have the ValueMember column's
            ' type (an Integer never equals a Long); FormattingApplied keeps the grid from
            ' formatting the replaced text again.
            If drv(cb.ValueMember).Equals(e.Value) Then e.Value = drv(cb.DisplayMember).ToString : e.FormattingApplied = True : Exit Sub
        Next
    End Sub

#Region "Opens or starts a file in its associated application"

    Public Shared Function OpenWebPageProcess(ByVal URL As String) As Boolean
        Try
            ' Process.Start with only a path opens it in the shell's associated program; any
            ' exception, such as a missing file or no association, becomes False.
            System.Diagnostics.Process.Start(URL)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function OpenFolderProcess(ByVal FolderPath As String) As Boolean
        Try
            ' The folder is passed as explorer's argument, so a window opens on that folder.
            System.Diagnostics.Process.Start("explorer.exe", FolderPath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function OpenNotepadProcess(ByVal FilePath As String) As Boolean
        Try
            System.Diagnostics.Process.Start(FilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function OpenExcelProcess(ByVal FilePath As String) As Boolean
        Try
            System.Diagnostics.Process.Start(FilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function OpenExcelProcess(ByVal FilePath As String, ByVal Sheet As String) As Boolean
        Try
            System.Diagnostics.Process.Start(FilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts rather than tests: the result is the number of open forms with that Name, 0 for none
    ''' and above 1 when several instances are open; it is not Shared, so it needs an instance.
    ''' </summary>
    Public Function FormIsLoaded(ByVal FormName As String) As Integer
        Dim openCount As Integer = 0
        For Each frm As Form In Application.OpenForms
            If frm.Name = FormName Then
                openCount += 1
            End If
        Next
        Return openCount
    End Function

#End Region

#Region "App Data Folder"

    ''' <summary>
    ''' Resolves a folder path, makes sure the folder exists and returns the full path in
    ''' CreatedFolderName, which is cleared on failure. An empty FolderName falls back to
    ''' FolderDefName, whose marker "[MyDocuments]" means the Documents folder itself; relative
    ''' names are placed under Documents.
    ''' </summary>
    Public Shared Function CreateUserFolder(ByVal FolderName As String, ByVal FolderNameISRelative As Boolean, _
                                            Optional ByVal FolderDefName As String = "[MyDocuments]", _
                                            Optional ByVal FolderDefNameISRelative As Boolean = False, _
                                            Optional ByRef CreatedFolderName As String = "") As Boolean

        If FolderName = "" Then
            If FolderDefName = "[MyDocuments]" Then    'default to the general documents folder
                FolderName = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                FolderNameISRelative = False
            Else                                                    'default to the var passed in FolderDefName
                FolderName = FolderDefName
                FolderNameISRelative = FolderDefNameISRelative
            End If
        End If

        ' Strips trailing backslashes, and leading ones from a relative name, so a relative name joins
        ' MyDocuments with one separator, e.g. "\Data\" becomes MyDocuments\Data.
        If FolderNameISRelative Then
            FolderName = FolderName.Trim(CType("\", Char))
        Else
            FolderName = FolderName.TrimEnd(CType("\", Char))
        End If

        If FolderNameISRelative Then
            FolderName = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & FolderName
        End If

        Try

            ' Set before the existence check, so callers get the path whether the folder was found
            ' or created.
            CreatedFolderName = FolderName

            If System.IO.Directory.Exists(FolderName) Then Return True

            System.IO.Directory.CreateDirectory(FolderName)
            Return True
        Catch ex As Exception
            CreatedFolderName = ""
            ' Failure is shown to the user here as well as returned as False.
            MsgBox("Could not create the folder: " & FolderName, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End Try

    End Function

    Public Shared Function CreateDataSubFolder(ByVal FolderName As String) As Boolean
        ' The folder goes under AppDataHelper.AppDataFolderPath; an existing folder also counts as
        ' success, and failure is both shown in a message box and returned.
        Dim FolderPath As String = IO.Path.Combine(AppDataHelper.AppDataFolderPath, FolderName.Trim("\ "))
        Try
            If System.IO.Directory.Exists(FolderPath) Then Return True

            System.IO.Directory.CreateDirectory(FolderPath)
            Return True
        Catch ex As Exception
            MsgBox("Could not create the folder: " & FolderPath, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End Try
    End Function

#End Region

#Region "color"

    Public Shared Function LightenUpColor(ByVal clr As Color, ByVal factorPercentge As Integer) As Color
        ' Each channel moves toward 255 by the given percentage of its distance to white, keeping
        ' alpha: with R=100 and 50, 100+155*0.5=177.5, which CInt rounds to 178. 0 leaves the
        ' color unchanged and 100 gives white; above 100 a channel passes 255 and FromArgb throws.
        Dim nRedDiff As Double = ((255 - clr.R) * (factorPercentge / 100)) + clr.R
        Dim nGreenDiff As Double = ((255 - clr.G) * (factorPercentge / 100)) + clr.G
        Dim nBlueDiff As Double = ((255 - clr.B) * (factorPercentge / 100)) + clr.B
        Return Color.FromArgb(CInt(clr.A), CInt(nRedDiff), CInt(nGreenDiff), CInt(nBlueDiff))
    End Function

#End Region

    ''' <summary>
    ''' Modifiers are written in a fixed Ctrl, Alt, Shift order before the key name, e.g. Ctrl and
    ''' Shift with F5 give "Ctrl+Shift+F5".
    ''' </summary>
    Friend Shared Function GetVisualShortcut(ByVal hotkey As qbInteraction.HotKeysHelper.HotKeyConfig) As String
        Dim keystr As String = ""
        If hotkey.KeyModCtrl Then keystr += "Ctrl+"
        If hotkey.KeyModAlt Then keystr += "Alt+"
        If hotkey.KeyModShift Then keystr += "Shift+"

        ' Modifier keys and None add no name, so a hotkey of only Ctrl gives "Ctrl+" and an empty
        ' config gives "".
        If Not {Keys.None, Keys.ControlKey, Keys.Menu, Keys.ShiftKey, Keys.LWin, Keys.RWin}.Contains(hotkey.Key) Then
            Dim Keyconv As New KeysConverter
            keystr += Keyconv.ConvertToString(hotkey.Key)
        End If

        Return keystr
    End Function

    Public Shared Function ToYesNoStr(ByVal YN As Boolean) As String
        If YN Then
            Return "Yes"
        Else
            Return "No"
        End If
    End Function
    Public Shared Function ToBoolean(ByVal strYN As String) As Boolean
        Dim YN As Integer = 0
        ' InStr looks for strYN inside "YES", ignoring case, so any piece of it such as "y", "Yes"
        ' or "es" gives a position above 0; "No" or "Yess" give 0.
        YN = InStr("YES", strYN, CompareMethod.Text)
        ' InStr returns 1 for an empty search string, so these checks are what make "" and Nothing
        ' give False.
        If strYN <> "" And strYN <> Nothing And YN > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function FromPercent(ByVal PercentStr As String) As Decimal
        Dim percentTrimmer As Char() = {CChar("%"), CChar(" ")}
        Try
            ' Only trailing percent signs and spaces are removed before Decimal.Parse in the
            ' current culture: "12.5 %" gives 0.125 where '.' is the decimal point, and Nothing or
            ' unparsable text gives 0.
            Return Decimal.Parse(PercentStr.TrimEnd(percentTrimmer)) / 100
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Shared Function ToPercent(ByVal NumberDec As Decimal, Optional ByVal DecPlaces As Byte = 0) As String
        ' FormatPercent multiplies by 100 in the current culture, with a leading zero, a minus
        ' sign rather than parentheses for negatives, and digit grouping.
        Return FormatPercent(NumberDec, DecPlaces, TriState.True, TriState.False, TriState.True)
    End Function

    Public Function ToBoolArray(ByVal ArrayStr As String) As Boolean()
        Dim strArray() As String = ArrayStr.Split(CChar("|"))
        Dim boolArray(strArray.GetUpperBound(0)) As Boolean

        For i As Integer = 0 To strArray.GetUpperBound(0) Step 1
            ' Convert.ToBoolean accepts only "True" or "False" in any case, so "True| false" gives
            ' {True, False} and any other piece, an empty one included, throws FormatException.
            boolArray(i) = Convert.ToBoolean(Trim(strArray(i)))
        Next

        Return boolArray
    End Function

    ''' <summary>
    ''' Turns a user-typed list, one entry per line or separated by "|", into the stored form.
    ''' Entries are parsed with the database decimal point and the column's thousands separator,
    ''' written with invariant settings and joined by "|". Empty input or a missing column type
    ''' gives "", and any entry that fails to parse gives "Parsing Error!".
    ''' </summary>
    Public Shared Function GetMachineValidationStr(ByVal humanValStr As String, ByVal cir As DataRow) As String
        If humanValStr = "" Then Return ""

        Dim colType As ColTypesEnum = ColTypesEnum.NotSet
        If cir Is Nothing OrElse IsDBNull(cir("ColType")) Then Return ""

        colType = CType(cir("ColType"), ColTypesEnum)

        ' nfiloc keeps a new NumberFormatInfo's invariant defaults and formats the output; nfiinv
        ' takes the separators set below and parses the input.
        Dim nfiloc As New Globalization.NumberFormatInfo
        Dim nfiinv As New Globalization.NumberFormatInfo
        Dim tmpdecsep As String = TreeData.GetDbParamAsString("DecimalPoint")
        If tmpdecsep <> "" Then
            nfiinv.NumberDecimalSeparator = tmpdecsep
        End If
        If Not IsDBNull(cir("ColThousandsSep")) Then
            nfiinv.NumberGroupSeparator = cir("ColThousandsSep").ToString
        End If

        Dim dfiinv As New Globalization.DateTimeFormatInfo
        Dim DateFormatDef As String = "yyyy/MM/dd HH:mm:ss"
        Dim DateFormat As String = DateFormatDef
        If Not IsDBNull(cir("ColDateTimeFormat")) Then DateFormat = cir("ColDateTimeFormat").ToString

        ' Line breaks become separators, so typed lines and "|" lists are treated alike.
        ' RemoveEmptyEntries drops empty pieces, but a piece of only spaces is trimmed to "" below
        ' and kept, leaving an empty slot in the joined result.
        humanValStr = humanValStr.Replace(Environment.NewLine, "|")
        Dim strArray() As String = humanValStr.Split(New Char() {CChar("|")}, StringSplitOptions.RemoveEmptyEntries)
        If strArray.Length = 0 Then Return ""

        Try
            For i As Integer = 0 To strArray.Length - 1 Step 1
                strArray(i) = strArray(i).Trim(CChar(" "))
                If strArray(i) = "" Then Continue For

                Select Case colType
                    Case ColTypesEnum.Text
                        Continue For
                    Case ColTypesEnum.Int4
                        If strArray(i).Contains("%") Then
                            ' A percent entry is stored as a fraction formatted with P0: "50%"
                            ' parses to 50, becomes 0.5 and is written as "50 %" with the
                            ' invariant percent pattern.
                            strArray(i) = (Integer.Parse(strArray(i).Trim("%"), Globalization.NumberStyles.Any, nfiinv) / 100).ToString("P0", nfiloc)
                        Else
                            strArray(i) = Integer.Parse(strArray(i), Globalization.NumberStyles.Any, nfiinv).ToString(nfiloc)
                        End If
                    Case ColTypesEnum.Money
                        If strArray(i).Contains("%") Then
                            ' Money keeps four percent decimals: "12,5%" with "," as the decimal
                            ' point becomes 0.125, written "12.5000 %".
                            strArray(i) = (Decimal.Parse(strArray(i).Trim("%"), Globalization.NumberStyles.Any, nfiinv) / 100).ToString("P4", nfiloc)
                        Else
                            ' With "," as the decimal point and "." as the thousands separator,
                            ' "1.234,5" is stored as "1234.5".
                            strArray(i) = Decimal.Parse(strArray(i), Globalization.NumberStyles.Any, nfiinv).ToString(nfiloc)
                        End If
                    Case ColTypesEnum.CheckBox
                        ' TRUE or Y in any case, or exactly "1", becomes "True"; every other
                        ' entry, "yes" included, becomes "False".
                        If strArray(i).ToUpper = "TRUE" OrElse strArray(i).ToUpper = "Y" OrElse strArray(i) = "1" Then
                            strArray(i) = True.ToString(nfiloc)
                        Else
                            strArray(i) = False.ToString(nfiloc)
                        End If
                    Case ColTypesEnum.DateTime
                        ' Dates are read in the column's ColDateTimeFormat and stored in the fixed
                        ' default pattern, so the stored text does not depend on the column's
                        ' format.
                        strArray(i) = DateTime.ParseExact(strArray(i), DateFormat, dfiinv).ToString(DateFormatDef, dfiinv)
                    Case Else
                        Continue For
                End Select

            Next
        Catch ex As Exception
            ' One bad entry discards the whole list, and the caller gets this marker text instead
            ' of a partial result.
            Return "Parsing Error!"
        End Try

        Dim sb As New Text.StringBuilder
        For i As Integer = 0 To strArray.Length - 1 Step 1
            sb.Append(strArray(i))
            sb.Append("|")
        Next

        ' Trimming removes the separator left after the last entry, along with spaces at the ends.
        Return sb.ToString.Trim(CChar("|"), CChar(" "))

    End Function

    ''' <summary>
    ''' Turns stored text back into display text, the reverse of GetMachineValidationStr. Entries
    ''' are parsed with invariant settings and written with the column's ColFormat (default "G"),
    ''' using the database decimal point and the column's thousands separator, then joined with " |
    ''' ".
    ''' </summary>
    Public Shared Function GetLegibleValidationStr(ByVal machineValStr As String, ByVal cir As DataRow) As String
        If machineValStr = "" Then Return ""

        Dim colType As ColTypesEnum = ColTypesEnum.NotSet
        If cir Is Nothing OrElse IsDBNull(cir("ColType")) Then Return ""

        colType = CType(cir("ColType"), ColTypesEnum)

        Dim nfiloc As New Globalization.NumberFormatInfo
        Dim nfiinv As New Globalization.NumberFormatInfo
        Dim tmpdecsep As String = TreeData.GetDbParamAsString("DecimalPoint")
        If tmpdecsep <> "" Then
            nfiinv.NumberDecimalSeparator = tmpdecsep
        End If
        If Not IsDBNull(cir("ColThousandsSep")) Then
            nfiinv.NumberGroupSeparator = cir("ColThousandsSep").ToString
        End If

        Dim ColFormat As String = "G"
        If Not IsDBNull(cir("ColFormat")) Then ColFormat = cir("ColFormat").ToString

        Dim dfiinv As New Globalization.DateTimeFormatInfo
        Dim DateFormatDef As String = "yyyy/MM/dd HH:mm:ss"
        Dim DateFormat As String = DateFormatDef
        If Not IsDBNull(cir("ColDateTimeFormat")) Then DateFormat = cir("ColDateTimeFormat").ToString

        Dim strArray() As String = machineValStr.Split(New Char() {CChar("|")}, StringSplitOptions.RemoveEmptyEntries)
        If strArray.Length = 0 Then Return ""

        Try
            For i As Integer = 0 To strArray.Length - 1 Step 1
                strArray(i) = strArray(i).Trim(CChar(" "))
                If strArray(i) = "" Then Continue For

                Select Case colType
                    Case ColTypesEnum.Text
                        Continue For
                    Case ColTypesEnum.Int4
                        If strArray(i).Contains("%") Then
                            ' Trimming spaces and "%" leaves the stored percent number, which for
                            ' Int4 is shown without dividing: "50 %" shows as "50" with "G".
                            strArray(i) = (Integer.Parse(strArray(i).Trim(" ", "%"), Globalization.NumberStyles.Any, nfiloc)).ToString(ColFormat, nfiinv)
                        Else
                            strArray(i) = (Integer.Parse(strArray(i), Globalization.NumberStyles.Any, nfiloc)).ToString(ColFormat, nfiinv)
                        End If
                    Case ColTypesEnum.Money
                        If strArray(i).Contains("%") Then
                            ' Money percents are divided by 100, so "12.5000 %" becomes 0.125
                            ' before ColFormat is applied; only a percent ColFormat shows it as a
                            ' percent again.
                            strArray(i) = (Decimal.Parse(strArray(i).Trim(" ", "%"), Globalization.NumberStyles.Any, nfiloc) / 100).ToString(ColFormat, nfiinv)
                        Else
                            strArray(i) = Decimal.Parse(strArray(i), Globalization.NumberStyles.Any, nfiloc).ToString(ColFormat, nfiinv)
                        End If
                    Case ColTypesEnum.CheckBox
                        If strArray(i).ToUpper = "TRUE" OrElse strArray(i).ToUpper = "Y" OrElse strArray(i) = "1" Then
                            strArray(i) = True.ToString(nfiinv)
                        Else
                            strArray(i) = False.ToString(nfiinv)
                        End If
                    Case ColTypesEnum.DateTime
                        ' Dates go from the fixed stored pattern back to the column's
                        ' ColDateTimeFormat.
                        strArray(i) = DateTime.ParseExact(strArray(i), DateFormatDef, dfiinv).ToString(DateFormat, dfiinv)
                    Case Else
                        Continue For
                End Select

            Next
        Catch ex As Exception
            Return "Parsing Error!"
        End Try

        Dim sb As New Text.StringBuilder
        For i As Integer = 0 To strArray.Length - 1 Step 1
            sb.Append(strArray(i))
            sb.Append(" | ")
        Next

        ' Trimming removes the last " | " and any line-break characters at the ends.
        Return sb.ToString.Trim(ControlChars.Cr, ControlChars.Lf, CChar("|"), CChar(" "))

    End Function

End Class
