Imports System.Globalization
Imports System.IO

Imports Teigha.Geometry

''' <summary>A triangle of a mesh file: three numbers of the file's points (from 0) and the name of its material (EMPTY for none).</summary>
Public Class MesTriangle
    Public Id1 As Integer
    Public Id2 As Integer
    Public Id3 As Integer
    Public Mat As String

    Public Sub New(ByVal Idx1 As Integer, ByVal Idx2 As Integer, ByVal Idx3 As Integer, ByVal MatNam As String)
        Id1 = Idx1 : Id2 = Idx2 : Id3 = Idx3 : Mat = MatNam
    End Sub
End Class

''' <summary>
''' A triangle mesh read from or written to a mesh object file: STL (Stereolithography, binary or
''' ASCII, told apart by the content) and OBJ (Wavefront, its materials' diffuse colours from the
''' MTL file it names). Points that repeat are kept once, so triangles share them. Materials maps
''' each material's name to its colour text ("R,G,B", BYLAYER when the file gives none).
''' </summary>
Public Class MeshFile
    Public Points As New List(Of Point3d)
    Public Triangles As New List(Of MesTriangle)
    Public Materials As New Dictionary(Of String, String)
    Private PntKey As New Dictionary(Of String, Integer)
    Private Shared ReadOnly InvCul As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>True when the file gave at least one triangle and all its triangles name points read.</summary>
    Public ReadOnly Property IsValid As Boolean
        Get
            Return Triangles.Count > 0 AndAlso Triangles.All(Function(T) {T.Id1, T.Id2, T.Id3}.All(Function(I) I >= 0 AndAlso I < Points.Count))
        End Get
    End Property

    ''' <summary>Reads the file (OBJ by its extension, otherwise STL); a file that cannot be read leaves the mesh empty (not valid).</summary>
    Public Sub Import(ByVal FilNam As String)
        Points.Clear() : Triangles.Clear() : Materials.Clear() : PntKey.Clear()
        Try
            If Path.GetExtension(FilNam).ToLower = ".obj" Then
                ImportObj(FilNam)
            ElseIf IsBinaryStl(FilNam) Then
                ImportStlBinary(FilNam)
            Else
                ImportStlAscii(FilNam)
            End If
        Catch Exc As Exception
            ' A file that is missing, cut short or not of its kind (a number that is none, a face of points it lacks).
            Points.Clear() : Triangles.Clear() : Materials.Clear()
        End Try
    End Sub

    ''' <summary>Writes the mesh: OutOpt 0 a binary STL, 1 an OBJ (with an MTL file beside it when there are materials).</summary>
    Public Sub Export(ByVal FilNam As String, ByVal OutOpt As Integer)
        If OutOpt = 1 Then ExportObj(FilNam) Else ExportStlBinary(FilNam)
    End Sub

    ''' <summary>The number of the point, adding it when it is new.</summary>
    Private Function PointIndex(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Integer
        Dim Key As String = X.ToString("R", InvCul) & "," & Y.ToString("R", InvCul) & "," & Z.ToString("R", InvCul)
        Dim Idx As Integer
        If PntKey.TryGetValue(Key, Idx) Then Return Idx
        Points.Add(New Point3d(X, Y, Z))
        PntKey(Key) = Points.Count - 1
        Return Points.Count - 1
    End Function

    ''' <summary>A binary STL: 80 bytes of header, the triangle count, then 50 bytes per triangle; its length tells it.</summary>
    Private Shared Function IsBinaryStl(ByVal FilNam As String) As Boolean
        Using Rdr As New BinaryReader(File.OpenRead(FilNam))
            If Rdr.BaseStream.Length < 84 Then Return False
            Rdr.BaseStream.Position = 80
            Return Rdr.BaseStream.Length = 84 + 50L * Rdr.ReadUInt32
        End Using
    End Function

    Private Sub ImportStlBinary(ByVal FilNam As String)
        Using Rdr As New BinaryReader(File.OpenRead(FilNam))
            Rdr.BaseStream.Position = 80
            Dim TriCnt As UInteger = Rdr.ReadUInt32
            For TriIdx As UInteger = 1 To TriCnt
                Rdr.ReadBytes(12)                 'normal
                Dim Ids(2) As Integer
                For VtxIdx As Integer = 0 To 2
                    Ids(VtxIdx) = PointIndex(Rdr.ReadSingle, Rdr.ReadSingle, Rdr.ReadSingle)
                Next
                Rdr.ReadUInt16()                  'attribute
                Triangles.Add(New MesTriangle(Ids(0), Ids(1), Ids(2), "EMPTY"))
            Next
        End Using
    End Sub

    ''' <summary>An ASCII STL: "solid", then per facet "facet normal", "outer loop", three "vertex x y z", "endloop", "endfacet"; "endsolid".</summary>
    Private Sub ImportStlAscii(ByVal FilNam As String)
        Dim Tokens() As String = File.ReadAllText(FilNam).Split({" "c, vbTab, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        If Tokens.Length = 0 OrElse Tokens(0).ToLower <> "solid" Then Exit Sub
        Dim Ids As New List(Of Integer)
        For TokIdx As Integer = 0 To Tokens.Length - 1
            If Tokens(TokIdx).ToLower = "vertex" Then
                Ids.Add(PointIndex(Double.Parse(Tokens(TokIdx + 1), InvCul), Double.Parse(Tokens(TokIdx + 2), InvCul), Double.Parse(Tokens(TokIdx + 3), InvCul)))
            ElseIf Tokens(TokIdx).ToLower = "endloop" Then
                If Ids.Count = 3 Then Triangles.Add(New MesTriangle(Ids(0), Ids(1), Ids(2), "EMPTY"))
                Ids.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' An OBJ: "v x y z" points, "f" faces of point numbers (from 1, negative counting back from the
    ''' last; "n/t/n" forms take the first), a face of more corners as a fan from its first,
    ''' "usemtl" the material of the faces that follow, "mtllib" the MTL file of the materials.
    ''' </summary>
    Private Sub ImportObj(ByVal FilNam As String)
        Dim ObjPts As New List(Of Integer)
        Dim CurMat As String = "EMPTY"
        For Each FilLin As String In File.ReadAllLines(FilNam)
            Dim Parts() As String = FilLin.Split({" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length < 2 Then Continue For
            Select Case Parts(0).ToLower
                Case "v"
                    ObjPts.Add(PointIndex(Double.Parse(Parts(1), InvCul), Double.Parse(Parts(2), InvCul), Double.Parse(Parts(3), InvCul)))
                Case "f"
                    Dim Ids As New List(Of Integer)
                    For PrtIdx As Integer = 1 To Parts.Length - 1
                        Dim Num As Integer = Integer.Parse(Parts(PrtIdx).Split("/"c)(0), InvCul)
                        Ids.Add(ObjPts(If(Num < 0, ObjPts.Count + Num, Num - 1)))
                    Next
                    For CrnIdx As Integer = 1 To Ids.Count - 2
                        Triangles.Add(New MesTriangle(Ids(0), Ids(CrnIdx), Ids(CrnIdx + 1), CurMat))
                    Next
                Case "usemtl"
                    CurMat = Parts(1)
                    If Not Materials.ContainsKey(CurMat) Then Materials(CurMat) = "BYLAYER"
                Case "mtllib"
                    Dim MtlNam As String = Path.Combine(Path.GetDirectoryName(FilNam), FilLin.Trim.Substring(6).Trim)
                    If File.Exists(MtlNam) Then ImportMtl(MtlNam)
            End Select
        Next
    End Sub

    ''' <summary>An MTL: "newmtl name" starts a material, "Kd r g b" (0 to 1) is its diffuse colour.</summary>
    Private Sub ImportMtl(ByVal FilNam As String)
        Dim CurMat As String = ""
        For Each FilLin As String In File.ReadAllLines(FilNam)
            Dim Parts() As String = FilLin.Split({" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length < 2 Then Continue For
            Select Case Parts(0).ToLower
                Case "newmtl"
                    CurMat = Parts(1) : Materials(CurMat) = "BYLAYER"
                Case "kd"
                    If CurMat <> "" AndAlso Parts.Length >= 4 Then
                        Materials(CurMat) = String.Join(",", Enumerable.Range(1, 3).Select(Function(I) CInt(Math.Round(Double.Parse(Parts(I), InvCul) * 255)).ToString(InvCul)))
                    End If
            End Select
        Next
    End Sub

    ''' <summary>The unit normal of the triangle by its corners' order (zero for a flat one).</summary>
    Private Function Normal(ByVal Tri As MesTriangle) As Vector3d
        Dim NrmVec As Vector3d = Points(Tri.Id1).GetVectorTo(Points(Tri.Id2)).CrossProduct(Points(Tri.Id1).GetVectorTo(Points(Tri.Id3)))
        If NrmVec.Length = 0 Then Return NrmVec
        Return NrmVec.GetNormal
    End Function

    Private Sub ExportStlBinary(ByVal FilNam As String)
        Using Wrt As New BinaryWriter(File.Create(FilNam))
            Dim Header(79) As Byte
            Text.Encoding.ASCII.GetBytes("ZalvaVio Mesh Object").CopyTo(Header, 0)
            Wrt.Write(Header)
            Wrt.Write(CUInt(Triangles.Count))
            For Each Tri As MesTriangle In Triangles
                Dim NrmVec As Vector3d = Normal(Tri)
                Wrt.Write(CSng(NrmVec.X)) : Wrt.Write(CSng(NrmVec.Y)) : Wrt.Write(CSng(NrmVec.Z))
                For Each Idx As Integer In {Tri.Id1, Tri.Id2, Tri.Id3}
                    Wrt.Write(CSng(Points(Idx).X)) : Wrt.Write(CSng(Points(Idx).Y)) : Wrt.Write(CSng(Points(Idx).Z))
                Next
                Wrt.Write(CUShort(0))
            Next
        End Using
    End Sub

    Private Sub ExportObj(ByVal FilNam As String)
        Dim MtlNam As String = Path.ChangeExtension(FilNam, ".mtl")
        Using Wrt As New StreamWriter(FilNam)
            If Materials.Count > 0 Then Wrt.WriteLine("mtllib " & Path.GetFileName(MtlNam))
            For Each Pnt As Point3d In Points
                Wrt.WriteLine(String.Format(InvCul, "v {0:R} {1:R} {2:R}", Pnt.X, Pnt.Y, Pnt.Z))
            Next
            Dim CurMat As String = "EMPTY"
            For Each Tri As MesTriangle In Triangles
                If Tri.Mat <> CurMat AndAlso Tri.Mat <> "EMPTY" Then Wrt.WriteLine("usemtl " & Tri.Mat)
                CurMat = Tri.Mat
                Wrt.WriteLine(String.Format(InvCul, "f {0} {1} {2}", Tri.Id1 + 1, Tri.Id2 + 1, Tri.Id3 + 1))
            Next
        End Using
        If Materials.Count = 0 Then Exit Sub
        Using Wrt As New StreamWriter(MtlNam)
            For Each MatItm As KeyValuePair(Of String, String) In Materials
                Wrt.WriteLine("newmtl " & MatItm.Key)
                Dim Rgb() As String = MatItm.Value.Split(","c)
                If Rgb.Length = 3 Then Wrt.WriteLine(String.Format(InvCul, "Kd {0:0.####} {1:0.####} {2:0.####}", CInt(Rgb(0)) / 255, CInt(Rgb(1)) / 255, CInt(Rgb(2)) / 255))
            Next
        End Using
    End Sub
End Class

''' <summary>The mesh object files that MeshFile reads and writes, as file dialog filters, and the export option of a file name.</summary>
Public Module MesFileTypes
    Public ReadOnly MesImportFilters As String() = {"Mesh Object Files (*.stl;*.obj)", "Stereolithography Files (*.stl)", "Wavefront Object Files (*.obj)"}
    Public ReadOnly MesExportFilters As String() = {"Stereolithography Files (*.stl)", "Wavefront Object Files (*.obj)"}

    ''' <summary>MeshFile.Export's option for the file name: 1 (OBJ) for .obj, otherwise 0 (binary STL).</summary>
    Public Function MesOutputOption(ByVal FilNam As String) As Integer
        Return If(IO.Path.GetExtension(FilNam).ToLower = ".obj", 1, 0)
    End Function
End Module
