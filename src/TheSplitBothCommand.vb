'!ScriptName="SplitBoth"
Imports System

''' <summary>
''' Rhino command that sends a script which splits two user-chosen sets of curves, surfaces or
''' polysurfaces against each other. Each set is cut by a copy of the other, so both end up in
''' pieces.
''' </summary>
Public Class TheSplitBothCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    ''' <summary>
    ''' Fixed identifier Rhino associates with this command. Changing it makes Rhino treat it as a
    ''' different command.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New System.Guid("{38f4db0b-fa1b-4c87-8b06-3c8cdb01f647}")
    End Function

    ''' <summary>
    ''' Command-line name used to start the command.
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return "SplitBoth"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        ' Runs before the script text is built, on every invocation.
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        '/// section for code
        Dim strScript As String
        ' "!" cancels any active command, and "-_RunScript (" starts a multi-line script that the
        ' trailing ")" closes.
        strScript = "! -_RunScript (" & vbCrLf

        strScript = strScript & "'Written by melsatix jalvelin" & vbCrLf
        strScript = strScript & "'www.soldetec.com" & vbCrLf

        strScript = strScript & "Option Explicit" & vbCrLf

        strScript = strScript & "'-------------------------------------------------------------------------------------------------" & vbCrLf
        ' Entry routine that collects the two sets and passes them to SplitObjectSets only when
        ' both prompts return objects.
        strScript = strScript & "Sub GetTwoSetsOfObjects" & vbCrLf
        strScript = strScript & "Dim arrGroup1, arrGroup2" & vbCrLf
        ' Filter 28 (4+8+16) limits picks to curves, surfaces and polysurfaces. Preselection is
        ' allowed and the picks stay selected.
        strScript = strScript & "arrGroup1 = Rhino.GetObjects(""Select first set of objects to split"", 28,vbTrue,vbTrue,vbTrue)" & vbCrLf
        strScript = strScript & "If IsArray(arrGroup1) Then" & vbCrLf
        ' Locking the first set stops its objects from being picked again in the second prompt,
        ' which keeps the two sets disjoint.
        strScript = strScript & "   Rhino.LockObjects (arrGroup1)" & vbCrLf
        strScript = strScript & "   arrGroup2 = Rhino.GetObjects(""Select second set of objects to split"", 28,vbTrue)" & vbCrLf
        strScript = strScript & "  If IsArray(arrGroup2) Then" & vbCrLf
        strScript = strScript & "     'Send it out" & vbCrLf
        ' The first set is unlocked again before splitting, because the split step needs to modify
        ' those objects.
        strScript = strScript & "     Rhino.UnLockObjects (arrGroup1)" & vbCrLf
        strScript = strScript & "     SplitObjectSets arrGroup1, arrGroup2" & vbCrLf
        strScript = strScript & "  End If" & vbCrLf
        strScript = strScript & "End If" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf
        strScript = strScript & "'--------------------------------------------------------------------------------------------------" & vbCrLf

        strScript = strScript & "'--------------------------------------------------------------------------------------------------" & vbCrLf
        ' Each set is copied before any split. The originals of SetA are replaced by pieces once
        ' split, so SetB needs an intact copy of SetA to be cut by, and SetA's cutter needs the
        ' same from SetB.
        strScript = strScript & "Sub SplitObjectSets (SetA, SetB)" & vbCrLf
        strScript = strScript & "Dim SetACutter, SetBCutter, TempCommand, OtherTempCommand, Part, OtherPart, KeeperSetA, KeeperSetB" & vbCrLf
        ' Redraw stays off through both splits and is turned back on at the end, or in either
        ' failure branch.
        strScript = strScript & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
        strScript = strScript & "'------------- dup sets ------------------" & vbCrLf
        strScript = strScript & "SetACutter = Rhino.CopyObjects (SetA) 'delete this when done" & vbCrLf
        strScript = strScript & "SetBCutter = Rhino.CopyObjects (SetB) 'delete this when done" & vbCrLf
        strScript = strScript & "'hide all 4 sets until they are needed" & vbCrLf
        ' Hiding all four sets, then showing only the pair in use, limits what the later selection
        ' prompts can see.
        strScript = strScript & "Rhino.HideObjects (SetA)" & vbCrLf
        strScript = strScript & "Rhino.HideObjects (SetB)" & vbCrLf
        strScript = strScript & "Rhino.HideObjects (SetACutter)" & vbCrLf
        strScript = strScript & "Rhino.HideObjects (SetBCutter)" & vbCrLf
        strScript = strScript & "'-------- first split set A -----------------------" & vbCrLf
        strScript = strScript & "Rhino.UnselectAllObjects" & vbCrLf
        strScript = strScript & "' unhide current stuff to work on" & vbCrLf
        strScript = strScript & "Rhino.ShowObjects (SetA)" & vbCrLf
        strScript = strScript & "Rhino.ShowObjects (SetBCutter)" & vbCrLf
        strScript = strScript & "TempCommand = """"" & vbCrLf
        strScript = strScript & "OtherTempCommand = """"" & vbCrLf
        ' Builds one " _SelID <id>" token per object. Two parts with ids a1 and a2 give " _SelID
        ' a1 _SelID a2".
        strScript = strScript & "For Each Part in SetA" & vbCrLf
        strScript = strScript & "TempCommand = TempCommand & "" _SelID "" & Part" & vbCrLf
        strScript = strScript & "Next" & vbCrLf
        strScript = strScript & "For Each OtherPart in SetBCutter" & vbCrLf
        strScript = strScript & "OtherTempCommand = OtherTempCommand & "" _SelID "" & OtherPart" & vbCrLf
        strScript = strScript & "Next" & vbCrLf
        strScript = strScript & "Rhino.UnselectAllObjects" & vbCrLf
        ' The objects selected before _Split are the ones to split, and the _SelID tokens after
        ' _Split choose the cutters. With the example ids and one cutter b1, the line reads
        ' "_NoEcho  _SelID a1 _SelID a2 _Split _SelID b1 _enter".
        strScript = strScript & "Rhino.Command ""_NoEcho "" & TempCommand & "" _Split"" & OtherTempCommand & "" _enter"" ' set A is now split." & vbCrLf
        ' The SetB copies were used only as cutters and are removed now.
        strScript = strScript & "Rhino.DeleteObjects (SetBCutter)" & vbCrLf
        ' With preselection on and nothing else visible, this captures whatever is selected among
        ' the shown objects after the split as the pieces of set A.
        strScript = strScript & "KeeperSetA = Rhino.GetObjects("""", 28,vbTrue,vbTrue,vbTrue)" & vbCrLf
        strScript = strScript & "If IsArray(KeeperSetA) Then" & vbCrLf
        ' Set A's pieces are hidden so they cannot take part in the second split. They are shown
        ' again at the end.
        strScript = strScript & "Rhino.HideObjects (KeeperSetA)" & vbCrLf
        strScript = strScript & "Else" & vbCrLf
        strScript = strScript & "Rhino.EnableRedraw(vbTrue)" & vbCrLf
        strScript = strScript & "Rhino.messagebox ""Script did not work - quitting script""" & vbCrLf
        strScript = strScript & "End If" & vbCrLf
        strScript = strScript & "'-------- now split set B -----------------------" & vbCrLf
        strScript = strScript & "Rhino.UnselectAllObjects" & vbCrLf
        strScript = strScript & "' unhide current stuff to work on" & vbCrLf
        strScript = strScript & "Rhino.ShowObjects (SetB)" & vbCrLf
        strScript = strScript & "Rhino.ShowObjects (SetACutter)" & vbCrLf
        strScript = strScript & "' make string" & vbCrLf
        strScript = strScript & "TempCommand = """"" & vbCrLf
        strScript = strScript & "OtherTempCommand = """"" & vbCrLf
        strScript = strScript & "For Each Part in SetB" & vbCrLf
        strScript = strScript & "TempCommand = TempCommand & "" _SelID "" & Part" & vbCrLf
        strScript = strScript & "Next" & vbCrLf
        strScript = strScript & "For Each OtherPart in SetACutter" & vbCrLf
        strScript = strScript & "OtherTempCommand = OtherTempCommand & "" _SelID "" & OtherPart" & vbCrLf
        strScript = strScript & "Next" & vbCrLf
        strScript = strScript & "Rhino.UnselectAllObjects" & vbCrLf
        ' The same pattern as the first split, with set B split by the copies of set A.
        strScript = strScript & "Rhino.Command ""_NoEcho "" & TempCommand & "" _Split"" & OtherTempCommand & "" enter"" ' set B is now split." & vbCrLf
        strScript = strScript & "KeeperSetB = Rhino.GetObjects("""", 28,vbTrue,vbTrue,vbTrue)" & vbCrLf
        strScript = strScript & "If IsArray(KeeperSetB) Then" & vbCrLf
        strScript = strScript & "Else" & vbCrLf
        strScript = strScript & "Rhino.EnableRedraw(vbTrue)" & vbCrLf
        strScript = strScript & "Rhino.messagebox ""Script did not work - quitting script""" & vbCrLf
        strScript = strScript & "End If" & vbCrLf
        ' Removes the set A copies once they have served as cutters.
        strScript = strScript & "Rhino.DeleteObjects (SetACutter)" & vbCrLf
        strScript = strScript & "Rhino.ShowObjects (KeeperSetA)" & vbCrLf
        strScript = strScript & "Rhino.UnselectAllObjects" & vbCrLf
        ' Restores redraw so the results are shown.
        strScript = strScript & "Rhino.EnableRedraw(vbTrue)" & vbCrLf
        strScript = strScript & "' splitting done ------------------------" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf
        strScript = strScript & "'--------------------------------------------------------------------------------------------------" & vbCrLf

        ' Top-level call that starts the script once both routines are defined.
        strScript = strScript & "GetTwoSetsOfObjects" & vbCrLf
        strScript = strScript & ")"
        '/// end code section

        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
