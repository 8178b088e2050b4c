' Adds a Rhino command that copies one object's note text to other objects. RunCommand builds a
' RhinoScript program in a string and runs it through RunScript. The script first takes the target
' objects, then one source object, reads the source's "ObjectNote" entry from its
' "ObjectProperties" user data, and writes that same value to every target. When the source has no
' note, nothing is written and a message says so.
Imports System

Public Class TheMatchObjectNoteCommand
Inherits RMA.Rhino.MRhinoScriptCommand

Public Overrides Function CommandUUID() As System.Guid
    ' Fixed id identifying this command to Rhino.
    Return New System.Guid("{a118c76d-7907-4d2a-b555-4942314f5417}")
End Function

Public Overrides Function EnglishCommandName() As String
    Return "MatchObjectNote"
End Function

Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
    LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
    Dim script As String
    ' ! cancels a running command; -_RunScript then runs the block up to the final ")" line.
    script = "! -_RunScript ("
    script = script & vbCrLf & "Option Explicit"
    script = script & vbCrLf & "'Script written by Sam Sample"
    script = script & vbCrLf & "'Script copyrighted by Sample Studio, llc (www.samplestudio.example)"
    script = script & vbCrLf & "Call Main()"
    script = script & vbCrLf & "Sub Main()"
    script = script & vbCrLf & "	"
    script = script & vbCrLf & "	Dim arrObjects, strSourceObject, strObject"
    script = script & vbCrLf & "	Dim ObjectNote"
    script = script & vbCrLf & "	'select objects to copy material to"
    ' Targets are picked first; the filter sum admits surfaces (8), polysurfaces (16), meshes (32)
    ' and block instances (4096), preselected objects count, and the picks are not left selected.
    script = script & vbCrLf & "	arrObjects = Rhino.GetObjects(""Pick objects to copy object notes to"", 8+16+32+4096, False, True, False)"
    script = script & vbCrLf & "	"
    script = script & vbCrLf & "	If IsArray(arrObjects) Then"
    script = script & vbCrLf & "		'select source object"
    ' The source is picked second with the same filter, so the targets must already be chosen
    ' before the source.
    script = script & vbCrLf & "		strSourceObject = Rhino.GetObject(""select object to copy object note from"", 8+16+32+4096, False, False)"
    script = script & vbCrLf & "		If (strSourceObject <> vbNull) Then"
    script = script & vbCrLf & "			'see if it has valid material data"
    ' GetObjectData returns Null when the source has no such entry, which leads to the message
    ' below.
    script = script & vbCrLf & "			ObjectNote = Rhino.GetObjectData (strSourceObject, ""ObjectProperties"", ""ObjectNote"")"
    script = script & vbCrLf & "			If Not IsNull(ObjectNote) Then"
    script = script & vbCrLf & "				'assign that material to the arrObjects array"
    script = script & vbCrLf & "				For Each strObject In arrObjects"
    ' The same text goes to every target, overwriting any note a target already had.
    script = script & vbCrLf & "					Rhino.SetObjectData strObject, ""ObjectProperties"", ""ObjectNote"", ObjectNote"
    script = script & vbCrLf & "				Next"
    ' The message repeats the copied note text.
    script = script & vbCrLf & "				Rhino.Print (""Object notes have been set to "" & ObjectNote & ""."")"
    script = script & vbCrLf & "			Else"
    script = script & vbCrLf & "				Rhino.Print ""That object does not have an object note assigned to it."""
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
    ' Success is reported whatever the script did.
    Return RMA.Rhino.IRhinoCommand.result.success

End Function

End Class
