' Adds a Rhino command that copies a "Material" value from one object's user data to other
' objects. RunCommand builds a RhinoScript program as a string and runs it with RunScript. Targets
' are picked first and the source second, the source's "ObjectProperties"/"Material" entry is
' read, and when present it is written to each target and echoed back. A source with no such entry
' leaves the targets untouched.
Imports System

Public Class TheMatchRealMaterialCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Unique id for this command.
    Return New System.Guid("{8bc7a7f7-ce8d-4d6c-a08e-4d144f699c05}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "MatchRealMaterial"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
Dim script As String
' ! cancels any running command; -_RunScript takes the script text ending at the ")" line.
script = "! -_RunScript ("
   script = script & vbCrLf & "Option Explicit"
   script = script & vbCrLf & "'Script written by Sam Sample"
   script = script & vbCrLf & "'Script copyrighted by Sample Studio, llc (www.samplestudio.example)"
   script = script & vbCrLf & "Call Main()"
   script = script & vbCrLf & "Sub Main()"
   script = script & vbCrLf & "	"
   script = script & vbCrLf & "	Dim arrObjects, strSourceObject, strObject"
   script = script & vbCrLf & "	Dim ObjectMaterial"
   script = script & vbCrLf & "	'select objects to copy material to"
   ' Targets can be surfaces, polysurfaces, meshes or block instances (8+16+32+4096); preselection
   ' is accepted and picks are not left selected.
   script = script & vbCrLf & "	arrObjects = Rhino.GetObjects(""Pick objects to copy real material to"", 8+16+32+4096, False, True, False)"
   script = script & vbCrLf & "	"
   script = script & vbCrLf & "	If IsArray(arrObjects) Then"
   script = script & vbCrLf & "		'select source object"
   ' The source filter omits 4096, so a block instance can receive a material but cannot supply
   ' one.
   script = script & vbCrLf & "		strSourceObject = Rhino.GetObject(""select object to copy real material from"", 8+16+32, False, False)"
   script = script & vbCrLf & "		If (strSourceObject <> vbNull) Then"
   script = script & vbCrLf & "			'see if it has valid material data"
   ' Null comes back when the source has no "Material" entry in its "ObjectProperties" data.
   script = script & vbCrLf & "			ObjectMaterial = Rhino.GetObjectData (strSourceObject, ""ObjectProperties"", ""Material"")"
   script = script & vbCrLf & "			'ObjectNote = Rhino.GetObjectData (strObject, ""ObjectProperties"", ""ObjectNote"")"
   script = script & vbCrLf & "			If Not IsNull(ObjectMaterial) Then"
   script = script & vbCrLf & "				'assign that material to the arrObjects array"
   script = script & vbCrLf & "				For Each strObject In arrObjects"
   ' Each target gets the source's value, replacing whatever it held.
   script = script & vbCrLf & "					Rhino.SetObjectData strObject, ""ObjectProperties"", ""Material"", ObjectMaterial"
   script = script & vbCrLf & "				Next"
   script = script & vbCrLf & "				Rhino.Print (""Object materials have been set to "" & ObjectMaterial & ""."")"
   script = script & vbCrLf & "			Else"
   script = script & vbCrLf & "				Rhino.Print ""That object does not have a real material assigned to it."""
   script = script & vbCrLf & "			End If"
   script = script & vbCrLf & "			"
   script = script & vbCrLf & "		Else"
   script = script & vbCrLf & "			Rhino.Print ""Nothing selected - script cancelled"""
   script = script & vbCrLf & "		End If"
   script = script & vbCrLf & "	Else"
   script = script & vbCrLf & "		Rhino.Print ""Nothing selected - script cancelled"""
   script = script & vbCrLf & "	End If"
   script = script & vbCrLf & "		"
   script = script & vbCrLf & "End Sub"
   script = script & vbCrLf & ")"
   RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
   ' Returns success without checking the script's outcome.
   Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
