' Adds a Rhino command that renames picked objects one at a time. RunCommand builds a RhinoScript
' program whose NameMany sub is defined first and then called, and runs it with RunScript. For
' each picked object the script selects it alone, shows its current name in a text box, applies
' any non-empty reply, and unselects it before going to the next.
Imports System

Public Class TheNameObjectsCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Fixed id identifying this command to Rhino.
    Return New System.Guid("{40f5a389-c917-4e2e-ab36-09484d991553}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "NameObjects"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
    LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
    Dim script As String
    ' ! cancels a running command; -_RunScript then reads the script block closed by the ")" line.
    script = "! -_RunScript ("
    script = script & vbCrLf & "Option Explicit"
    ' Unlike most other commands here, the sub is declared first and then called by the NameMany
    ' line just before the closing ")".
    script = script & vbCrLf & "Sub NameMany()"
    script = script & vbCrLf & "	Rhino.Print ""V1.0 - Plugin created by Sam Sample - www.samplestudio.example"""
    script = script & vbCrLf & "		"
    script = script & vbCrLf & "	Dim arrObjects, Name, OldName, strObject"
    ' The filter adds points (1) and curves (4) to surfaces, polysurfaces, meshes and block
    ' instances; preselected objects are taken as picks.
    script = script & vbCrLf & "	arrObjects = Rhino.GetObjects(""Select objects to rename"",1+4+8+16+32+4096,,True)"
    ' Clearing the selection lets each object be highlighted on its own while its name box is
    ' open.
    script = script & vbCrLf & "	Rhino.UnselectAllObjects()"
    script = script & vbCrLf & "	"
    script = script & vbCrLf & "	If IsArray(arrObjects) Then"
    script = script & vbCrLf & "		For Each strObject In arrObjects"
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "			Rhino.SelectObject(strObject)"
    script = script & vbCrLf & "			OldName = Rhino.ObjectName (strObject)"
    script = script & vbCrLf & "			If IsNull(OldName) Then"
    ' An unnamed object gives Null, so an empty string is put in the box instead.
    script = script & vbCrLf & "				OldName = """""
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "			Name = Rhino.StringBox(""Name to assign"", OldName, ""Name Objects"")"
    ' An empty reply leaves the old name; a cancelled box gives Null, and Null <> "" is Null,
    ' which If treats as false, so the name is also kept.
    script = script & vbCrLf & "			If Name <> """" Then"
    script = script & vbCrLf & "				Rhino.ObjectName strObject, Name"
    script = script & vbCrLf & "			End If"
    script = script & vbCrLf & "			"
    ' The object is unselected so that only the next one shows as selected.
    script = script & vbCrLf & "			Rhino.UnselectObject(strObject)"
    script = script & vbCrLf & "		Next"
    script = script & vbCrLf & "		"
    script = script & vbCrLf & "	Else "
    script = script & vbCrLf & "		Rhino.Print ""nothing selected"""
    script = script & vbCrLf & "			"
    script = script & vbCrLf & "	End If"
    script = script & vbCrLf & "End Sub"
    script = script & vbCrLf & "NameMany"
    script = script & vbCrLf & ")"
   RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
   ' Success is returned no matter what the script did.
   Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
