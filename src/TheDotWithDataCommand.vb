''' <summary>
''' Builds a RhinoScript program that asks the user to pick objects and one kind of data, then adds
''' a text dot carrying that data at the centre of each object's bounding box. The script's Main
''' gathers the objects, picks the dot text per object with a Select Case on the chosen option, and
''' calls BBoxCentre to place each dot. The VB code only assembles the script text and passes it to
''' RunScript; redraw is switched off while the dots are added and switched back on at the end.
''' </summary>
Public Class TheDotWithDataCommand
    Inherits RMA.Rhino.MRhinoScriptCommand

    Public Sub New()
    End Sub

    Public Overrides Function CommandUUID() As System.Guid
        ' The returned GUID identifies this command to Rhino, so it has to be the same on every
        ' call.
        Return New System.Guid("{0415b045-5aa0-4745-b85a-860bc2113e1e}")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "DotWithData"
    End Function

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LibraryLoader_9e391be5_c37e_4dd5_e960_8d4819c5b40b.LoadLibraries()
        ' The leading ! cancels any running command, and everything up to the closing parenthesis
        ' appended last is the inline program run by -_RunScript.
        Dim script As String = "! -_RunScript (" & vbCrLf
        script &= "Option Explicit" & vbCrLf
        script &= "Call Main()" & vbCrLf
        script &= "Sub Main()" & vbCrLf
        ' Prints a fixed credit line to the command line at the start of every run.
        script &= vbTab & "Rhino.Print ""Plugin created by Alex Morgan - www.morgandesign.example""" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "Dim arrObjects, CentPoint, strData, strObject, bbox, DotDataChoice" & vbCrLf
        script &= vbTab & "Dim arrMP, ObjectVolume" & vbCrLf
        ' The fourth argument True lets objects already selected be used without a new pick; if
        ' nothing is picked the result is not an array and the script goes straight to turning
        ' redraw back on.
        script &= vbTab & "arrObjects = Rhino.GetObjects(""Select surfaces, polysurfaces, curves, and meshes to annotate"",60+4096,,True)" & vbCrLf
        script &= vbTab & vbCrLf
        script &= vbTab & "If IsArray(arrObjects) Then" & vbCrLf
        script &= vbTab & vbTab & "'here pick what data you want to show in the dots" & vbCrLf
        ' Dim (4) gives five slots, indices 0 to 4, one per option offered by GetString.
        script &= vbTab & vbTab & "Dim DotTextOptionsList(4)" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "DotTextOptionsList(0)=""Name""" & vbCrLf
        script &= vbTab & vbTab & "DotTextOptionsList(1)=""RealMaterial""" & vbCrLf
        script &= vbTab & vbTab & "DotTextOptionsList(2)=""Volume""" & vbCrLf
        script &= vbTab & vbTab & "DotTextOptionsList(3)=""ObjectNotes""" & vbCrLf
        script &= vbTab & vbTab & "DotTextOptionsList(4)=""Dimensions""" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        ' RealMaterial is the default answer; Null from a cancelled prompt skips all dot creation.
        script &= vbTab & vbTab & "DotDataChoice = Rhino.GetString(""Data to display in dots "",""RealMaterial"", DotTextOptionsList)" & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & "If Not isnull(DotDataChoice) Then " & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & "Rhino.EnableRedraw(vbFalse)" & vbCrLf
        script &= vbTab & vbTab & vbTab & "For Each strObject In arrObjects" & vbCrLf
        ' strData is not cleared between objects, so each Case assigns it before it is used.
        script &= vbTab & vbTab & vbTab & vbTab & "Select Case DotDataChoice" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Case ""Name"" " & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "strData = Rhino.ObjectName (strObject)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Case ""RealMaterial""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "strData = Rhino.GetObjectData (strObject, ""ObjectProperties"", ""Material"")" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Case ""Volume""" & vbCrLf
        ' "n/a" stays as the text when SurfaceVolume does not return an array.
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "        strData = ""n/a""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "arrMP = Rhino.SurfaceVolume(strObject)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsArray(arrMP) Then" & vbCrLf
        ' Element 0 of the returned array is the volume, rounded below to three decimals, so
        ' 12.34567 becomes 12.346.
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "ObjectVolume = CStr(arrMP(0))" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "If IsNull(ObjectVolume) Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "strData = ""unknown""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "strData = ROUND((ObjectVolume),3)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Case ""ObjectNotes""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "strData = Rhino.GetObjectData (strObject, ""ObjectProperties"", ""ObjectNote"")" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "Case ""Dimensions""" & vbCrLf
        script &= "                                        " & vbCrLf
        script &= "                                         Dim BoundBox" & vbCrLf
        ' The eight box corners give the X, Y and Z edges as corner 0 to 1, 0 to 3 and 0 to 4, so
        ' a box from (0,0,0) to (2,3,4) yields the text "2, 3, 4".
        script &= "                                         BoundBox = Rhino.BoundingBox(strObject)" & vbCrLf
        script &= "                                         Dim dimX : dimX = rhino.Distance(BoundBox(0), BoundBox(1))" & vbCrLf
        script &= "                                         Dim dimY : dimY = rhino.Distance(BoundBox(0), BoundBox(3))" & vbCrLf
        script &= "                                         Dim dimZ : dimZ = rhino.Distance(BoundBox(0), BoundBox(4))" & vbCrLf
        script &= "                                         strData = ROUND((dimX),3) & "", "" & ROUND((dimY),3) & "", "" & ROUND((dimZ),3)" & vbCrLf
        script &= "                                         " & vbCrLf
        script &= "                                         'Case ""RhinoMaterial""" & vbCrLf
        script &= "                                         'Dim intIndex" & vbCrLf
        script &= "                                          'intIndex = Rhino.ObjectMaterialIndex(strObject)" & vbCrLf
        script &= "                                          'If (intIndex = -1) Then" & vbCrLf
        script &= "                                          'strData = Rhino.AddMaterialToObject(strObject)" & vbCrLf
        script &= "                                          'Else" & vbCrLf
        script &= "                                          'strData = ""n/a""" & vbCrLf
        script &= "                                          'End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "End Select" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbCrLf
        ' Null data, such as an unnamed object under Name, is replaced by "undefined" so the dot
        ' still gets text.
        script &= vbTab & vbTab & vbTab & vbTab & "If IsNull(strData) Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & vbTab & "strData = ""undefined""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        ' The bounding box is computed here for placement, whichever option was chosen.
        script &= vbTab & vbTab & vbTab & vbTab & "BBox = Rhino.BoundingBox(strObject)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "CentPoint = BBoxCentre(BBox)" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "If IsArray(CentPoint) Then" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Rhino.AddTextDot (strData), CentPoint" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Else" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "Rhino.Print ""one or more objects has no center point""" & vbCrLf
        script &= vbTab & vbTab & vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & vbTab & vbTab & "Next" & vbCrLf
        script &= vbTab & vbTab & "End If" & vbCrLf
        script &= vbTab & "End If" & vbCrLf
        script &= vbTab & "Rhino.EnableRedraw(vbtrue)" & vbCrLf
        script &= "End Sub" & vbCrLf
        ' Averages each coordinate of corners 0 and 6, which are opposite corners of the box, so
        ' corners (0,0,0) and (2,4,6) give the centre (1,2,3).
        script &= "Function BBoxCentre(BBox)" & vbCrLf
        script &= vbTab & "Dim C(2)" & vbCrLf
        script &= vbTab & "Dim i" & vbCrLf
        script &= vbTab & "For i = 0 To 2" & vbCrLf
        script &= vbTab & vbTab & "C(i) = (BBox(0)(i)+BBox(6)(i))/2" & vbCrLf
        script &= vbTab & "Next" & vbCrLf
        script &= vbTab & "BBoxCentre = C" & vbCrLf
        script &= "End Function" & vbCrLf
        script &= ")"
        ' RunCommand reports success whatever the script does, including when no objects are
        ' picked.
        RMA.Rhino.RhUtil.RhinoApp().RunScript(script, 0)
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
