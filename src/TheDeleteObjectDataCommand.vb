''' <summary>
''' Registers a Rhino command that, like the BOM command, builds a VBScript program as text and runs
''' it through RunScript. The script takes a set of objects and offers four command-line options.
''' Depending on the choice, it clears the object name, the Material entry or the ObjectNote entry
''' under the ObjectProperties user data section, or all three, on every selected object. These are
''' the same fields the BOM command reads, so cleared objects lose their material match there.
''' </summary>
Public Class TheDeleteObjectDataCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fixed identifier Rhino uses for this command. It must stay unchanged and must differ from
    ''' the BOM command's identifier.
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("{ae3c678d-eea0-4f2f-8b9c-c735da764003}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "DeleteObjectData"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' Same macro framing as the BOM command: the script runs as the parenthesized argument of
        ' a scripted RunScript call.
        Dim strScript As String = "! -_RunScript (" & vbCrLf
        strScript = strScript & "Option Explicit" & vbCrLf
        strScript = strScript & "Call Main()" & vbCrLf
        strScript = strScript & "Sub Main()" & vbCrLf
        strScript = strScript & vbTab & "Dim arrObjects, strData, strObject, DataChoice" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        ' The two True arguments accept objects selected beforehand and leave the picked objects
        ' selected. If the prompt is cancelled, arrObjects is not an array and nothing is changed.
        strScript = strScript & vbTab & "arrObjects = Rhino.GetObjects(" & chr(34) & "Select objects to delete data from" & chr(34) & ",60+4096,,True,True)" & vbCrLf
        strScript = strScript & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        strScript = strScript & vbTab & vbTab & "'here pick what data you want to show in the dots" & vbCrLf
        strScript = strScript & vbTab & vbTab & "Dim DataOptionsList(3)" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "DataOptionsList(0)=" & chr(34) & "Name" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "DataOptionsList(1)=" & chr(34) & "RealMaterial" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "DataOptionsList(2)=" & chr(34) & "ObjectNotes" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "DataOptionsList(3)=" & chr(34) & "AllData" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' Passing the array as the options list shows the four names as clickable command-line
        ' options. The returned string drives the Select Case, so an option and its Case label
        ' must be renamed together; typed text that matches no Case deletes nothing and prints
        ' nothing.
        strScript = strScript & vbTab & vbTab & "DataChoice = Rhino.GetString(" & chr(34) & "Object data to delete from selected objects " & chr(34) & ",, DataOptionsList)" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "If Not isnull(DataChoice) Then " & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & "" & vbCrLf
        ' Redraw stays off while objects are edited, so the view does not refresh after every
        ' change.
        strScript = strScript & vbTab & vbTab & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "Select Case DataChoice" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "Name" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        ' Setting the name to an empty string removes the object's name.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "        Rhino.ObjectName strObject, " & chr(34) & chr(34) & "" & vbCrLf
        strScript = strScript & "                                        Next" & vbCrLf
        strScript = strScript & "                                        Rhino.Print " & chr(34) & "Name data removed from objects." & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "RealMaterial" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        ' Removes only the Material key of the ObjectProperties section; other keys and sections
        ' are kept.
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.DeleteObjectData strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "Material" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & "                                        Rhino.Print " & chr(34) & "Real Material data removed from objects." & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Case " & chr(34) & "ObjectNotes" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.DeleteObjectData strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "ObjectNote" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.Print " & chr(34) & "Object note data removed from objects." & chr(34) & "" & vbCrLf
        ' AllData applies all three clearing steps to each object in a single pass.
        strScript = strScript & "                                        Case " & chr(34) & "AllData" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "        Rhino.ObjectName strObject, " & chr(34) & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.DeleteObjectData strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "Material" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.DeleteObjectData strObject, " & chr(34) & "ObjectProperties" & chr(34) & ", " & chr(34) & "ObjectNote" & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Next" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & "Rhino.Print " & chr(34) & "Name, real material, and object note data removed from objects." & chr(34) & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "" & vbCrLf
        strScript = strScript & vbTab & vbTab & vbTab & vbTab & "End Select" & vbCrLf
        strScript = strScript & vbTab & vbTab & "End If" & vbCrLf
        strScript = strScript & vbTab & "End If" & vbCrLf
        ' Sits outside both If blocks, so redraw is turned back on after a cancel as well as after
        ' a deletion.
        strScript = strScript & vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
        strScript = strScript & "End Sub" & vbCrLf
        strScript = strScript & ")"
        RMA.Rhino.RhUtil.RhinoApp().RunScript(strScript, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
