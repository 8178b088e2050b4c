' Registers a Rhino command that runs an embedded RhinoScript to zoom the active viewport to the
' unlocked, visible objects. It saves the current selection, selects all normal objects, zooms,
' and unselects them. It then restores the earlier selection. Redraw is off during the sequence,
' so the temporary selection is not drawn.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RMA.Collections

Public Class TheZoomToUnlockedCommand
    Inherits RMA.Rhino.MRhinoScriptCommand
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("{95b2e490-faf4-4c80-af4e-8dc2410ea2c1}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "ZoomToUnlocked"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        script &= "'Script version 06/04/08" & vbCrLf
        script &= "Call Main()" & vbCrLf
        script &= "Sub Main()" & vbCrLf
        script &= vbTab & "'get set of selected objects" & vbCrLf
        ' Captured before the selection changes; not an array when nothing is selected, and the
        ' IsArray check below then skips the restore.
        script &= vbTab & "Dim SelectedSet: SelectedSet = Rhino.SelectedObjects" & vbCrLf
        script &= vbTab & "Dim arrObjects" & vbCrLf
        script &= vbTab & "arrObjects = Rhino.NormalObjects" & vbCrLf
        ' Redraw is turned back on after the If, in both branches.
        script &= vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
        script &= vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "Rhino.SelectObjects arrObjects" & vbTab & vbCrLf
        ' With no arguments, ZoomSelected acts on the active view only.
        script &= vbTab & vbTab & "Rhino.ZoomSelected ()" & vbCrLf
        ' Clears all normal objects, including previously selected ones, which the saved set then
        ' selects again.
        script &= vbTab & vbTab & "Rhino.UnselectObjects arrObjects" & vbCrLf
        script &= vbTab & vbTab & "Rhino.Print ""Zoomed to unlocked.""" & vbCrLf
        script &= "                're-select objects" & vbCrLf
        script &= vbTab & "        If isArray(SelectedSet) Then" & vbCrLf
        script &= vbTab & vbTab & "   Rhino.SelectObjects SelectedSet" & vbCrLf
        script &= vbTab & "        End If" & vbCrLf
        script &= vbTab & "Else" & vbCrLf
        ' No normal objects means nothing to zoom to; the view and selection stay unchanged.
        script &= vbTab & vbTab & "Rhino.Print ""There are no objects to zoom to.""" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Rhino.EnableRedraw(vbTrue)" & vbCrLf
        script &= "End Sub" & vbCrLf
        script &= ")"
        RhUtil.RhinoApp().RunScript(script, 0)

        Return IRhinoCommand.result.success
    End Function
End Class
