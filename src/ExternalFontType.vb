Imports System.Drawing
Imports System.Drawing.Text
Imports System.IO
Imports System.Runtime.InteropServices

Module ExternalFontType
    ' A font is usable only while its collection lives, so each collection is kept.
    Private ReadOnly lstMemoryFonts As New List(Of PrivateFontCollection)
    Public Function GetFont(ByVal aAssembly As System.Reflection.Assembly, ByVal strFontName As String, ByVal intFontSize As Integer, ByVal fsFontStyle As FontStyle) As Font
        Dim pfcMemoryFont As New PrivateFontCollection()
        Dim bFontData As Byte() = bRawFontData(aAssembly, strFontName)
        ' AddMemoryFont accepts only an unmanaged pointer, so the resource bytes are copied
        ' into unmanaged memory first.
        ' GDI+ may read that memory while the collection lives, so it is kept.
        Dim pFontData As IntPtr = Marshal.AllocCoTaskMem(bFontData.Length)
        Marshal.Copy(bFontData, 0, pFontData, bFontData.Length)

        pfcMemoryFont.AddMemoryFont(pFontData, bFontData.Length)
        lstMemoryFonts.Add(pfcMemoryFont)
        Return New Font(pfcMemoryFont.Families(0), intFontSize, fsFontStyle)
    End Function
    Private Function bRawFontData(ByVal aAssembly As System.Reflection.Assembly, ByVal strFontName As String) As Byte()
        Using fsFontStream As Stream = aAssembly.GetManifestResourceStream(strFontName)
            ' A wrong manifest resource name returns Nothing rather than throwing.
            If fsFontStream Is Nothing Then Throw New Exception(String.Format("Cannot load font '{0}'", strFontName))

            ' VB array bounds give the top index, so a 1000-byte stream yields indices 0 to 999.
            Dim bRawData As Byte() = New Byte(fsFontStream.Length - 1) {}

            fsFontStream.Read(bRawData, 0, CInt(fsFontStream.Length))
            Return bRawData
        End Using
    End Function

End Module
