''' <summary>
''' Builds a RhinoScript (VBScript) program as one string and hands it to Rhino's RunScript, which
''' runs it inline through the -_RunScript macro. The script's entry Sub, DetailsTools, checks that
''' the current view is a layout, asks which of four actions to apply and dispatches to one Sub per
''' action. Each action gets the layout's detail names, makes each detail current in turn with
''' Rhino.CurrentDetail, acts on it, and then makes the layout itself current again. The
''' script-level OldScale keeps the last entered scale between passes of the scale prompt. The VB
''' side only assembles text, and all behaviour lives in the script.
''' </summary>
Public Class TheDetailsToolsCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Sub New()
    End Sub

    Public Overrides Function CommandUUID() As System.Guid
        ' The returned GUID identifies this command to Rhino, so it has to be the same on every
        ' call.
        Return New System.Guid("{54abe238-20de-409d-ab39-9cf99de6c518}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        ' Name the user types to start the command; everything it does is reached through
        ' RunCommand below.
        Return "DetailsTools"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        ' Runs on every invocation, before the script text is built and run.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' The leading ! cancels any running command, and everything appended up to the closing
        ' parenthesis added last becomes the inline program that -_RunScript executes; each piece
        ' ends in vbCrLf so VBScript sees separate statements.
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        script &= "'Script version 10/01/2011" & vbCrLf
        ' Declared at script level so its value survives every pass of the scale loop in
        ' ScaleDetails; it starts Empty, which ScaleDetails replaces with 1.
        script &= "Private OldScale" & vbCrLf
        script &= "'If isEmpty(OldScale) Then" & vbCrLf
        script &= "'" & vbTab & "OldScale = 1" & vbCrLf
        script &= "'End If" & vbCrLf
        script &= "Call DetailsTools()" & vbCrLf
        script &= "Sub DetailsTools()" & vbCrLf
        ' arrComs has four slots, indices 0 to 3, which become the clickable options of the
        ' GetString prompt below.
        script &= vbTab & "Dim arrComs(3), strCom, strIsLayout" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "strIsLayout = Rhino.CurrentView(, False)" & vbCrLf
        script &= vbTab & vbCrLf
        ' Refusing non-layout views here means every action Sub can assume a layout is current,
        ' though ScaleDetails checks again on its own.
        script &= vbTab & "If Not Rhino.IsLayout(strIsLayout) Then " & vbCrLf
        script &= vbTab & vbTab & "Rhino.Print ""This command only works in layout views.""" & vbCrLf
        script &= vbTab & vbTab & "Exit Sub" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "arrComs(0) = ""ChangeDisplayMode""" & vbCrLf
        script &= vbTab & "arrComs(1) = ""ZoomExtents""" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "arrComs(2) = ""MakeObjectsSameScale""" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "arrComs(3) = ""ApplyMacroToAllDetails""" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        ' GetString returns the clicked or typed option, or Null on cancel; only exact matches of
        ' the four names reach a Sub, so any other typed text falls through every If and the
        ' script ends without doing anything.
        script &= vbTab & "strCom = Rhino.GetString(""Pick command to apply to all visible details "", , arrComs)" & vbCrLf
        script &= vbTab & "If Not IsNull(strCom) Then" & vbCrLf
        script &= vbTab & vbTab & "If strCom = ""ChangeDisplayMode"" Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Call ChangeDisplayModeAllDetails()" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "If strCom = ""ZoomExtents"" Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Call ZoomExtentsDetails()" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & "If strCom = ""MakeObjectsSameScale"" Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Call ScaleDetails()" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "If strCom = ""ApplyMacroToAllDetails"" Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Call ApplyMacroToAllDetails()" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Asks for one display mode and applies it to every detail of the current layout; it
        ' relies on DetailsTools having already checked for a layout.
        script &= "Sub ChangeDisplayModeAllDetails()" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim strLayout, strDetail, aDetails" & vbCrLf
        script &= vbTab & "strLayout = Rhino.CurrentView(, False)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "aDetails = Rhino.DetailNames(strLayout, False)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "'ask for the display mode to use" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim arrAllDModes,strMode, msg" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "arrAllDModes = Rhino.ViewDisplayModes" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "msg = ""Choose display mode for all visible detail views""" & vbCrLf
        ' ListBox offers every name from ViewDisplayModes and returns the chosen one or Null;
        ' cancelling exits before redraw is turned off, so no redraw state is left changed.
        script &= vbTab & "strMode = Rhino.ListBox(arrAllDModes, msg, ""Display Modes"")" & vbCrLf
        script &= vbTab & "If IsNull(strMode) Then Exit Sub" & vbCrLf
        script &= vbTab & "'done asking - the answer is strMode" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' Redraw stays off for the whole loop and is restored only after the layout is current
        ' again, so the details are not repainted one by one.
        script &= vbTab & "Rhino.EnableRedraw(False)" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "For Each strDetail In aDetails" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.CurrentDetail strLayout, strDetail" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "'do the view change here" & vbCrLf
        ' Because the detail was just made current, ViewDisplayModeEx with an empty view argument
        ' acts on that detail rather than on the layout.
        script &= vbTab & vbTab & "Call Rhino.ViewDisplayModeEx(, strMode)" & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & "Next" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "Rhino.CurrentDetail strLayout, strLayout 'set view back to layout vs detail" & vbCrLf
        script &= vbTab & "Rhino.EnableRedraw(True)" & vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        ' For each detail, selects its normal objects, zooms to them and unselects them again, so
        ' objects that were selected beforehand end up unselected.
        script &= "Sub ZoomExtentsDetails()" & vbCrLf
        script &= vbTab & "'zoom extents to normal objects in all visible detail views" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim strLayout, strDetail, aDetails, arrObjects" & vbCrLf
        script &= vbTab & "strLayout = Rhino.CurrentView(, False)" & vbCrLf
        script &= vbTab & "aDetails = Rhino.DetailNames(strLayout, False)" & vbTab & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "For Each strDetail In aDetails" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.CurrentDetail strLayout, strDetail" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        ' NormalObjects gives an array of ids or a non-array when there is nothing; the IsArray
        ' test skips such details, leaving their view as it was.
        script &= vbTab & vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
        script &= vbTab & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        ' Redraw is off only around the select, zoom and unselect steps, so the temporary
        ' selection is never painted.
        script &= vbTab & vbTab & vbTab & "Rhino.EnableRedraw(False)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.SelectObjects arrObjects" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.ZoomSelected()" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.EnableRedraw(True)" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "Next" & vbCrLf
        script &= vbTab & "Rhino.CurrentDetail strLayout, strLayout 'set view back to layout vs detail" & vbCrLf
        script &= vbTab & "Rhino.EnableRedraw(True)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= "'this script could also be adapted to do the following:" & vbCrLf
        script &= "'hide/show layers" & vbCrLf
        script &= "'----------------------------scale details-----------------------------------" & vbCrLf
        ' Keeps the layout's details whose projection reads as 1, lets the user choose which to
        ' change, then repeatedly asks for a scale and applies it to each chosen detail until the
        ' prompt is cancelled.
        script &= "Sub ScaleDetails()" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim strLayout, aDet, strDetail" & vbCrLf
        script &= vbTab & vbCrLf
        ' OldScale is Empty on the first call in a run, so the first prompt offers 1 as its
        ' default.
        script &= vbTab & "If isEmpty(OldScale) Then" & vbCrLf
        script &= vbTab & vbTab & "OldScale = 1" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "strLayout = Rhino.CurrentView(, False)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "If Not Rhino.IsLayout(strLayout) Then " & vbCrLf
        script &= vbTab & vbTab & "Rhino.Print ""This command only works in layout views.""" & vbCrLf
        script &= vbTab & vbTab & "Exit Sub" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "aDet = Rhino.DetailNames(strLayout, True)" & vbCrLf
        ' n starts Empty, which VBScript treats as 0 in ReDim and arithmetic, so the first kept
        ' detail goes into index 0.
        script &= vbTab & "Dim aValues(), aDetails(), i, n" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & "Rhino.Enableredraw(False)" & vbCrLf
        ' Each detail is made current so ViewProjection can be read from it; aDetails and aValues
        ' grow together, so index k of both refers to the same detail, e.g. with three details
        ' where only the second returns 1, both arrays end with one entry and n is 1.
        script &= vbTab & "For i = 0 To UBound(aDet)" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.CurrentDetail strLayout, aDet(i)" & vbCrLf
        script &= vbTab & vbTab & "If Rhino.ViewProjection() = 1 Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & "ReDim Preserve aDetails(n)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "aDetails(n) = aDet(i)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "ReDim Preserve aValues(n)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "aValues(n) = True" & vbCrLf
        script &= vbTab & vbTab & vbTab & "n = n + 1" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Next" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        ' n counts the kept details, so 0 means none qualified; redraw is restored inside this
        ' branch because exiting here skips the restore below.
        script &= vbTab & "If n = 0 Then" & vbCrLf
        script &= vbTab & vbTab & "rhino.print ""There are no orthographic views to scale""" & vbCrLf
        script &= vbTab & vbTab & "Rhino.Enableredraw(True)" & vbCrLf
        script &= vbTab & vbTab & "Exit Sub" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Rhino.Enableredraw(True)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "'--------------------------------------------" & vbCrLf
        script &= vbTab & "Dim arrItems, arrDefaults, arrResults" & vbCrLf
        script &= vbTab & "Dim IgnoreLocked, ScaleAll, aBoolVals" & vbCrLf
        ' Sized to match aDetails so the check list has one box per kept detail.
        script &= vbTab & "ReDim aBoolVals (Ubound(aDetails))" & vbCrLf
        ' GetBoolean reads this as two toggles, each a name followed by its False and True labels:
        ' IgnoreLockedObjects with No/Yes and ScaleOrthoViews with Custom/All.
        script &= vbTab & "arrItems = Array(""IgnoreLockedObjects"", ""No"", ""Yes"", ""ScaleOrthoViews"", ""Custom"", ""All"")" & vbCrLf
        script &= vbTab & vbCrLf
        ' Both toggles start on their True label, Yes and All; a cancelled prompt gives a
        ' non-array and the Else branch leaves the Sub.
        script &= vbTab & "arrDefaults = array(True, True) 'true is yes and all" & vbCrLf
        script &= vbTab & "arrResults = Rhino.GetBoolean(""Options"", arrItems, arrDefaults)" & vbCrLf
        script &= vbTab & "If IsArray(arrResults) Then" & vbCrLf
        script &= vbTab & vbTab & "If arrResults(0) = True Then 'ignore locked" & vbCrLf
        script &= vbTab & vbTab & vbTab & "IgnoreLocked = True" & vbCrLf
        script &= vbTab & vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & vbTab & "IgnoreLocked = False" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbTab & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' With All, aSel becomes aValues, which is True for every kept detail; with Custom the
        ' check list starts with every box ticked, its result becomes aSel, and cancelling it ends
        ' the Sub.
        script &= vbTab & vbTab & "If arrResults(1) = True Then 'scale all views" & vbCrLf
        script &= vbTab & vbTab & vbTab & "aSel = aValues" & vbCrLf
        script &= vbTab & vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & vbTab & "For i = 0 To UBound(aDetails)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "aBoolVals(i) = True" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Next" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Dim aSel: aSel = Rhino.CheckListBox(aDetails, aBoolVals, ""Check details to scale"", ""Scale details"")" & vbCrLf
        script &= vbTab & vbTab & vbTab & "If Not IsArray(aSel) Then " & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Exit Sub" & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbTab & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & "Exit Sub" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "'-------------------------------------------" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & "Dim dblScale" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        ' Each pass asks for a scale, defaulting to the last value entered, and applies it to
        ' every chosen detail; Esc gives Null and leaves the loop with the last applied scale in
        ' place.
        script &= vbTab & "Do" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "dblScale = Rhino.GetReal(""Set model units per page unit. Esc when scale looks correct."", OldScale)" & vbCrLf
        script &= vbTab & vbTab & "If IsNull(dblScale) Then Exit Do" & vbCrLf
        script &= vbTab & vbTab & "OldScale = dblScale" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' i is reset on each pass because it indexes aSel and aDetails in step with the For Each
        ' over aDetails.
        script &= vbTab & vbTab & "i = 0" & vbCrLf
        script &= vbTab & vbTab & "Rhino.EnableRedraw(False)" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "For Each strDetail In aDetails" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & "If aSel(i) = True Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Rhino.CurrentDetail strLayout, aDetails(i)" & vbCrLf
        ' With IgnoreLocked, ZoomIt fits only the normal objects so locked ones do not shift the
        ' centre; otherwise ZoomExtents fits everything in the detail.
        script &= vbTab & vbTab & vbTab & vbTab & "If IgnoreLocked = True Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Call ZoomIt() 'zooms to fit all unlocked objects - this centers them all" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "'simple zoom" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.ZoomExtents" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        ' The entered value goes to the Detail command as the model-unit side of a 1-page-unit
        ' ratio, so an entry of 50 sends "_Detail _Scale 1 50 _Enter".
        script &= vbTab & vbTab & vbTab & vbTab & "Rhino.Command ""_Detail _Scale 1 "" & dblScale & "" _Enter""" & vbCrLf
        script &= vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & "i = i + 1" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Next" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' The layout is made current after each pass so the whole page is visible before the next
        ' prompt.
        script &= vbTab & vbTab & "Rhino.CurrentDetail strLayout, strLayout" & vbCrLf
        script &= vbTab & vbTab & "Rhino.EnableRedraw(True)" & vbCrLf
        ' The loop repeats only while the last Rhino command returned 0, the success result, so a
        ' failed or cancelled Detail call also ends it.
        script &= vbTab & "Loop While Rhino.LastCommandResult() = 0" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Rhino.EnableRedraw(True)" & vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Same select, zoom and unselect sequence as ZoomExtentsDetails, acting on whichever
        ' detail is current; it leaves redraw to the caller.
        script &= "Sub ZoomIt()" & vbCrLf
        script &= vbTab & "Dim arrObjects" & vbCrLf
        script &= vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
        script &= vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.SelectObjects arrObjects" & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.ZoomSelected()" & vbCrLf
        script &= vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= "'---------------------   apply macro to all ------------------------------------" & vbCrLf
        ' Runs one user-entered command string once per detail of the current layout, with that
        ' detail current, so view-dependent commands act inside each detail.
        script &= "Sub ApplyMacroToAllDetails()" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim strLayout, strDetail, aDetails" & vbCrLf
        script &= vbTab & "strLayout = Rhino.CurrentView(, False)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "aDetails = Rhino.DetailNames(strLayout, False)" & vbCrLf
        script &= vbTab & "Dim strCommandString" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "strCommandString = Rhino.StringBox(""Enter command or macro"")" & vbCrLf
        ' A cancelled string box gives Null and exits before any detail is made current, so the
        ' layout stays active.
        script &= vbTab & "If IsNull(strCommandString) Then Exit Sub" & vbCrLf
        script &= vbTab & "For Each strDetail In aDetails" & vbCrLf
        script &= vbTab & vbTab & "Rhino.CurrentDetail strLayout, strDetail" & vbCrLf
        script &= vbTab & vbTab & "Rhino.Command strCommandString" & vbTab & vbCrLf
        script &= vbTab & "Next" & vbCrLf
        script &= vbTab & "Rhino.CurrentDetail strLayout, strLayout 'set view back to layout vs detail" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= ")"
        ' RunCommand reports success whatever the script does, including when the user cancels a
        ' prompt inside it.
        RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
