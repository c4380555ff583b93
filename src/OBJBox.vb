' Implements a page object that draws a box: a rounded rectangle, square, ellipse, circle or
' diamond, with a border, an offset blurred drop shadow, a gradient or image body, and optional
' header and footer bands. Its look is held in public fields, which Load and Save serialize as
' space-separated records, CopyFrom duplicates and the property tabs edit. ReGenerate calls
' Calcul, which turns those fields into paths and brushes and hands them to
' BuildObjectPathAndShadow. That function uses Blur and DrawPath to produce the cached bitmap
' m_bmpbox, which Draw, DrawThumbnail and ExportCSSObject reuse until it is set to Nothing. The
' HTML layout exporters wrap any child objects in nested div elements.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports KernelManageObject
Imports KernFileIO
Imports LMHypKernelWrp11
Imports LMWebCreatorCommon.Context
Imports LMWebCreatorCommon.Context.Pages
Imports LMWebCreatorKernelRes11
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Imaging

''' <summary>
''' Any member that changes the box's appearance must set m_bmpbox to Nothing, so that the next
''' Draw, DrawThumbnail or OnActivated rebuilds it from the fields.
''' </summary>
Public Class OBJBox
  Inherits CLMManageObject
  ''' <summary>
  ''' Filled by GetKernel in Init; used for palette lookups, absolute/relative path conversion, file
  ''' checks and the current page version.
  ''' </summary>
  Dim m_kernel As CLMKernel
  ''' <summary>
  ''' Created in Init around the wrapper and this object, and handed back by GetPropertyClass.
  ''' </summary>
  Public m_netcomclass As BoxPropertyClass
  ''' <summary>
  ''' Used only in ExportCSSObject, to pick the image file named in the CSS.
  ''' </summary>
  Public m_vbh As New VBHelpers

  ''' <summary>
  ''' The wrapper must be stored first, because m_objectwrp reads m_privateobjectwrp and both
  ''' GetKernel and the property class depend on it.
  ''' </summary>
  Public Overrides Sub Init(ByVal objet As Object)
    m_privateobjectwrp = objet
    m_objectwrp.GetKernel(m_kernel)
    m_netcomclass = New BoxPropertyClass(m_objectwrp, Me)
    ' New boxes are non-floating, displayed, fixed-height and able to hold children; Load later
    ' replaces IsCanBeParent with the fourth code of its first record.
    m_objectwrp.floating = 0
    m_objectwrp.display = 1
    m_objectwrp.autoheight = False
    m_objectwrp.IsCanBeParent = True
    SupportsApparition = True
  End Sub

  Public Overloads Overrides ReadOnly Property ObjectName() As String
    Get
      ' Returns an empty name when it is called before Init has stored a wrapper.
      If (m_objectwrp Is Nothing) Then
        Return ""
      End If
      Return m_objectwrp.objectname
    End Get
  End Property

  ''' <summary>
  ''' Gives callers a CLMObject-typed view of the same private wrapper field.
  ''' </summary>
  Public Shadows ReadOnly Property m_objectwrp() As CLMObject
    Get
      Return m_privateobjectwrp
    End Get
  End Property

  Public Overloads Overrides Function OnActivated() As Boolean
    ' Builds the bitmap lazily on activation if Load or a property change has discarded it.
    If m_bmpbox Is Nothing Then
      ReGenerate()
    End If
  End Function

  ''' <summary>
  ''' Reads five groups in the same order as Save: the shape record and four colour strings, the
  ''' light and shadow record, the header record and two colours, then the footer record and two
  ''' colours. A missing code or a non-numeric value jumps to the outer Catch and returns False,
  ''' leaving the fields assigned up to that point.
  ''' </summary>
  Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
    Dim record As String = ""

    Try
      fio.LoadStringW(record)
      ' Save writes the parent flag as 1 or 0, and CBool("1") reads back as True.
      Dim codes() As String = record.Split(" ")
      m_Shape = CInt(codes(0))
      m_ShapeRoundness = CInt(codes(1))
      m_BorderThickness = CInt(codes(2))
      m_objectwrp.IsCanBeParent = CBool(codes(3))
      fio.LoadStringW(m_BorderColor)
      fio.LoadStringW(m_ShadowColor)
      fio.LoadStringW(m_BodyGradientColor1)
      fio.LoadStringW(m_BodyGradientColor2)

      fio.LoadStringW(record)
      codes = record.Split(" ")
      m_LightAngle = CInt(codes(0))
      m_Elevation = CInt(codes(1))
      m_ShadowBlur = CInt(codes(2))
      m_BodyGradientStyle = CInt(codes(3))
      m_BodyBGBitmapKeepRatio = BgBitmapStretch
      m_BodyBGFilename = ""
      If m_kernel.GetCurPageVersion >= m_kernel.VersionStringToDouble("9.0.0.0") Then
        ' Errors in the optional image fields are ignored, and whatever was assigned before the
        ' failure stays in place.
        Try
          m_BodyBGBitmapKeepRatio = CInt(codes(4))
          m_BodyBGFilename = codes(5)
          If m_BodyBGFilename = "NULL" Then
            m_BodyBGFilename = ""
          Else
            ' The image path is the last field and may itself contain spaces, which Split broke
            ' apart. Rejoining codes 6 onward restores it: "img/my" and "photo.png" become "img/my
            ' photo.png". Runs of spaces survive because the empty entries are rejoined too.
            For i As Integer = 6 To codes.Length - 1
              m_BodyBGFilename += " " + codes(i)
            Next
            ' The path is stored relative in the file and kept absolute in memory; CheckFile
            ' reports a missing image together with the page and the object name.
            m_BodyBGFilename = m_kernel.FileToAbsolutePath(m_BodyBGFilename)
            m_kernel.CheckFile(m_BodyBGFilename, -1, 0, m_kernel.GetCurrentPageFilename, ObjectName, "Box:Load - m_BodyBGFilename not found")
          End If
        Catch
        End Try
      End If

      fio.LoadStringW(record)
      codes = record.Split(" ")
      ' Save writes a fourth code, "0", that this record parser does not read.
      m_Header = CBool(codes(0))
      m_HeaderHeight = CInt(codes(1))
      m_HeaderGradientStyle = CInt(codes(2))
      fio.LoadStringW(m_HeaderGradientColor1)
      fio.LoadStringW(m_HeaderGradientColor2)

      fio.LoadStringW(record)
      codes = record.Split(" ")
      m_Footer = CBool(codes(0))
      m_FooterHeight = CInt(codes(1))
      m_FooterGradientStyle = CInt(codes(2))
      fio.LoadStringW(m_FooterGradientColor1)
      fio.LoadStringW(m_FooterGradientColor2)

      ' Drops any cached bitmap so that the loaded settings are rendered on next use.
      m_bmpbox = Nothing
    Catch
      Return False
    End Try

    Return True
  End Function

  ''' <summary>
  ''' Tag text that marks this object type in page output.
  ''' </summary>
  Public Overrides Function SetPageMarkerTag() As String
    Return "BOX {"
  End Function

  ''' <summary>
  ''' Mirrors Load field for field. Booleans are written as -CInt(value), which gives 1 for True and
  ''' 0 for False.
  ''' </summary>
  Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
    fio.WriteString(m_Shape & " " & m_ShapeRoundness & " " & m_BorderThickness & " " & -CInt(m_objectwrp.IsCanBeParent))
    fio.WriteString(m_BorderColor)
    fio.WriteString(m_ShadowColor)
    fio.WriteString(m_BodyGradientColor1)
    fio.WriteString(m_BodyGradientColor2)
    ' "NULL" stands for no image and Load maps it back to an empty string. The path is the last
    ' field of its record, so any spaces in it can be rejoined on load.
    Dim strFile As String = "NULL"
    If m_BodyBGFilename <> "" Then
      strFile = m_kernel.FileToRelatifPath(m_BodyBGFilename)
    End If
    fio.WriteString(m_LightAngle & " " & m_Elevation & " " & m_ShadowBlur & " " & m_BodyGradientStyle & " " & CStr(m_BodyBGBitmapKeepRatio) & " " & strFile)

    fio.WriteString(-CInt(m_Header) & " " & m_HeaderHeight & " " & m_HeaderGradientStyle & " 0")
    fio.WriteString(m_HeaderGradientColor1)
    fio.WriteString(m_HeaderGradientColor2)
    fio.WriteString(-CInt(m_Footer) & " " & m_FooterHeight & " " & m_FooterGradientStyle & " 0")
    fio.WriteString(m_FooterGradientColor1)
    fio.WriteString(m_FooterGradientColor2)

    Return True
  End Function

  Public Overrides Sub PreSave()
    ' Copies the body image into the project's IMAGES folder, so that the relative path Save
    ' writes can be resolved later.
    If m_BodyBGFilename <> "" Then
      m_kernel.ImportFileToProject(m_BodyBGFilename, "IMAGES")
    End If
  End Sub

  Public Overloads Overrides Sub Draw(ByVal graf As System.Drawing.Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
    ' The bitmap is built at the object's own width and height, so drawing into a different
    ' rectangle scales it.
    If (m_bmpbox Is Nothing) Then
      ReGenerate()
    End If
    graf.DrawImage(m_bmpbox, xi, yi, wi, hi)
  End Sub

  Public Overloads Overrides Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
    ' The thumbnail reuses the same cached bitmap, scaled to the requested size.
    If m_bmpbox Is Nothing Then
      ReGenerate()
    End If
    graf.DrawImage(m_bmpbox, 0, 0, wi, hi)
  End Sub

  ''' <summary>
  ''' Renders the box to a PNG beside the exported HTML and writes the CSS that uses it as a
  ''' background. Padding is taken off the CSS size so that padding plus content still fills the
  ''' object.
  ''' </summary>
  Public Overloads Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
    Dim wcss As Integer = m_objectwrp.w
    Dim hcss As Integer = m_objectwrp.h

    Dim strFileName As String = ""
    m_kernel.GetCurrentHTMLName(strFileName)
    Dim fiHTML As New System.IO.FileInfo(strFileName)
    ' Images go into an "images" folder next to the HTML file, created if it is missing.
    System.IO.Directory.CreateDirectory(System.IO.Path.Combine(fiHTML.DirectoryName, "images"))
    ' For page index.html and object Box1, this gives images/index_Box1.png as the final name and
    ' images/index_Box1tmp.png as the freshly rendered file.
    strFileName = System.IO.Path.Combine(fiHTML.DirectoryName, "images", fiHTML.Name.Substring(0, fiHTML.Name.Length - fiHTML.Extension.Length) + "_" + m_objectwrp.objectname + ".png")
    Dim tmppic As String = System.IO.Path.Combine(fiHTML.DirectoryName, "images", fiHTML.Name.Substring(0, fiHTML.Name.Length - fiHTML.Extension.Length) + "_" + m_objectwrp.objectname + "tmp.png")
    Try
      ' Renders at the export size w and h rather than the object size. A failure while rendering
      ' or saving returns False before any CSS is written.
      Using bmp As Bitmap = New Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb), g As Graphics = Graphics.FromImage(bmp)
        Draw(g, 0, 0, w, h)
        bmp.Save(tmppic)
      End Using
    Catch ex As Exception
      Return False
    End Try
    ' The returned path, not necessarily strFileName, is the URL placed in the CSS.
    Dim strPicInFrames = m_vbh.OptimiseFileCompare(m_kernel, strFileName, tmppic)

    Dim l_padding As Integer = 0
    Dim t_padding As Integer = 0
    Dim r_padding As Integer = 0
    Dim b_padding As Integer = 0
    GetPadding(l_padding, t_padding, r_padding, b_padding)
    Dim paddingX As Integer = l_padding + r_padding
    Dim paddingY As Integer = t_padding + b_padding
    ' An auto-height box or square with children writes no CSS here; its markup uses the Top,
    ' Middle and Bottom divs instead.
    If ((m_Shape = 0) Or (m_Shape = 1)) And (m_objectwrp.ChildCount() > 0) And (m_objectwrp.autoheight = True) Then
      'rien du tout
    Else
      ' The replacement is textual, so the rule must contain the size exactly as "width:" followed
      ' by the width. For example, with a width of 300 and left and right padding of 10 each,
      ' "width:300" becomes "width:280".
      If (paddingX > 0) Then
        strCSSObj = strCSSObj.Replace("width:" & wcss, "width:" & (wcss - paddingX))
      End If
      If (paddingY > 0) Then
        strCSSObj = strCSSObj.Replace("height:" & hcss, "height:" & (hcss - paddingY))
      End If
      ' Without a frame, the padding and background are inserted before every "}" in the rule
      ' text.
      If Not strCSSFrame.Count() > 0 Then
        strCSSObj = strCSSObj.Replace("}", GetPaddingCSSString & "}")
        strCSSObj = strCSSObj.Replace("}", "background:" + "url('" + strPicInFrames + "')" + ";background-repeat:no-repeat;" + "}")
        MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
      Else
        MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)

        ' With a frame, the base rule stays as it is and the background moves to the inner Childs
        ' div, sized to w and h minus padding.
        fio.WriteString("#" + userid + "Childs {" + GetPaddingCSSString + "width:" + CStr(w - (l_padding + r_padding)) + "px;height:" + CStr(h - (t_padding + b_padding)) + "px;background:" + "url('" + strPicInFrames + "')" + ";background-repeat:no-repeat;" + "}")
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' Opens the markup that ExportHTMLLayoutObjectNext closes, so the two branch conditions must
  ''' stay in step. tab is raised by the number of nesting levels left open for child output.
  ''' </summary>
  Public Overloads Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
    ' Auto-height box or square with children: an outer div, optional frame, an empty Top div and
    ' an open Middle div that holds the children.
    If ((m_Shape = 0) Or (m_Shape = 1)) And (m_objectwrp.ChildCount() > 0) And (m_objectwrp.autoheight = True) Then
      fio.WriteString("<div id='" + userid + "'>")
      If strFrameStart.Length > 0 Then
        fio.WriteString("   " + strFrameStart)
      End If
      fio.WriteString("   <div id='" + userid + "Top'></div>")
      fio.WriteString("   <div id='" + userid + "Middle'>")
      tab += 1
    Else
      ' With no children the markup is written complete here, which is why the Next method returns
      ' at once in that case.
      If m_objectwrp.ChildCount() = 0 Then
        If strFrameStart.Count() > 0 Then
          fio.WriteString("<div id='" + userid + "'>")
          fio.WriteString("   " + strFrameStart)
          fio.WriteString("      <div id='" + userid + "Childs'></div>")
          fio.WriteString("   " + strFrameEnd)
          fio.WriteString("</div>")
          tab += 2
        Else
          fio.WriteString("<div id='" + userid + "'></div>")
        End If
      Else
        ' With children, the outer div (and the Childs div inside the frame, when there is one)
        ' stays open for the children.
        If strFrameStart.Count() > 0 Then
          fio.WriteString("<div id='" + userid + "'>")
          fio.WriteString("   " + strFrameStart)
          fio.WriteString("    <div id='" + userid + "Childs'>")
          tab += 2
        Else
          fio.WriteString("<div id='" + userid + "'>")
        End If
      End If
    End If
    Return True
  End Function

  Public Overloads Overrides Function ExportHTMLLayoutObjectNext(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameEnd As String, ByRef tab As Integer) As Boolean
    ' Nothing is left open when there are no children, so there is nothing to close.
    If m_objectwrp.ChildCount() = 0 Then Return True

    Dim objname As String = ObjectName

    ' Closes Middle, adds the Bottom div and closes the frame and the outer div opened in the Pre
    ' method.
    If ((m_Shape = 0) Or (m_Shape = 1)) And (m_objectwrp.ChildCount() > 0) And (m_objectwrp.autoheight = True) Then
      fio.WriteString("   </div>")
      fio.WriteString("   <div id='" + objname + "Bottom'></div>")
      If strFrameEnd.Length > 0 Then
        fio.WriteString("   " + strFrameEnd)
      End If
      fio.WriteString("</div>")
    Else
      ' A frame means that the Childs div, the frame and the outer div are open; otherwise only
      ' the outer div is.
      If strFrameEnd.Count() > 0 Then
        fio.WriteString("      </div>")
        fio.WriteString("   " + strFrameEnd)
        fio.WriteString("</div>")
      Else
        fio.WriteString("</div>")
      End If
    End If
    Return True
  End Function

  Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
    ' Emits a single script line that appends an LMDiv built from the base parameters to the
    ' LMObjects array.
    fio.WriteString("LMObjects[objindex++] = LMDiv(" + strBaseParam + ");")
    Return True
  End Function

  Public Overrides Function GetPresetName() As String
    Return "Box"
  End Function

  Public Overrides Sub ReGenerate()
    ' Rebuilds m_bmpbox over the whole object area, starting at the origin.
    Calcul(0, 0, m_objectwrp.w, m_objectwrp.h)
  End Sub

  ''' <summary>
  ''' Spreads the shadow outward in place. Each shadow pixel whose alpha equals Ashadow seeds a cone
  ''' of decreasing alpha around it, skipping pixels that the shape mask in bitmapShape covers. Both
  ''' bitmaps must have the same size and 32-bit ARGB format, because one rectangle and one stride
  ''' serve both.
  ''' </summary>
  Public Sub Blur(ByVal bitmapShape As Bitmap, ByVal bitmapShadow As Bitmap, ByVal valblur As Integer, ByVal Ashadow As Byte, ByVal Rshadow As Byte, ByVal Gshadow As Byte, ByVal Bshadow As Byte)
    Const MAXMatrixSize As Integer = 21
    Dim i As Integer, j As Integer
    Dim alphaCone As Integer
    Dim matrixShadow(MAXMatrixSize, MAXMatrixSize) As Byte
    Dim bmpHeight As Integer, bmpWidth As Integer, shift As Integer, valmatrix As Integer, stride As Integer
    Dim distToCenter As Double, centerd As Double

    bmpWidth = bitmapShadow.Width
    bmpHeight = bitmapShadow.Height

    Dim rect As New Rectangle(0, 0, bmpWidth, bmpHeight)
    Dim dataShadow As BitmapData = bitmapShadow.LockBits(rect, ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
    Dim ptr As IntPtr = dataShadow.Scan0
    stride = dataShadow.Stride

    Dim dataShape As BitmapData = bitmapShape.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
    Dim ptrShape As IntPtr = dataShape.Scan0

    ' Forces an odd size within limits. For example, 0 or 1 become 2 (shift 0, so no spreading), 4
    ' becomes 5 and 30 is capped at 21, which keeps the indices inside the matrix.
    If valblur Mod 2 = 0 Then valblur += 1
    If valblur < 2 Then valblur = 2
    If valblur > MAXMatrixSize Then valblur = MAXMatrixSize
    ' shift is the cone radius. centerd sits one beyond it, so the outermost ring of the square
    ' still gets a nonzero weight.
    shift = CInt(Int((valblur - 1) / 2))
    centerd = shift + 1

    ' Builds a linear cone. With valblur 5 and Ashadow 128, shift is 2 and centerd is 3. Distance
    ' 1 gives Int(85.3+0.5)=85, distance 2 gives 43 and the corner (2.83) gives 7.
    For i = 0 To valblur - 1
      For j = 0 To valblur - 1
        distToCenter = Math.Sqrt((i - shift) * (i - shift) + (j - shift) * (j - shift))
        If distToCenter > centerd Then
          valmatrix = 0
        Else
          valmatrix = CInt(Int(Ashadow * (1 - (distToCenter / centerd)) + 0.5))
        End If

        If valmatrix > 255 Then valmatrix = 255
        matrixShadow(i, j) = CByte(valmatrix)
      Next
    Next
    ' The centre keeps the full shadow alpha.
    matrixShadow(shift, shift) = Ashadow

    Dim aOffset As Integer = 3
    Dim bytesPerPixel As Integer = 4 'grayscale : 1
    Dim alphaShape As Integer
    Dim alphaShadow As Integer
    Dim ptrRowCurrent As IntPtr
    Dim ptrRowShape As IntPtr
    Dim ptrRowShadow As IntPtr
    Dim offsetShape As IntPtr
    Dim offsetShadow As IntPtr
    Dim ax As Integer
    Dim ay As Integer
    Dim real_ay As Integer
    Dim real_ax As Integer

    ' Values written here stay below Ashadow for normal alphas (85 of 128 in the example), so they
    ' do not act as new seeds while the scan goes on.
    For i = 0 To bmpHeight - 1
      ptrRowCurrent = CType(ptr.ToInt64 + (i * stride), IntPtr)
      For j = 0 To bmpWidth - 1
        offsetShadow = CType(ptrRowCurrent.ToInt64 + (j * bytesPerPixel), IntPtr)
        alphaShadow = ReadByte(offsetShadow, aOffset)
        If (alphaShadow <> Ashadow) Then Continue For
        For ay = -shift To shift
          real_ay = i + ay
          If (real_ay < 0) Then Continue For
          If (real_ay >= bmpHeight) Then Continue For
          ptrRowShadow = CType(ptr.ToInt64 + (real_ay * stride), IntPtr)
          ptrRowShape = CType(ptrShape.ToInt64 + (real_ay * stride), IntPtr)
          For ax = -shift To shift
            ' The seed pixel itself is left unchanged.
            If ay = 0 And ax = 0 Then Continue For
            real_ax = j + ax
            If (real_ax < 0) Then Continue For
            If (real_ax >= bmpWidth) Then Continue For

            Try
              offsetShape = CType(ptrRowShape.ToInt64 + (real_ax * bytesPerPixel), IntPtr)
              alphaShape = ReadByte(offsetShape, aOffset)

              ' Pixels covered by the object in the mask are skipped, so the shadow does not
              ' spread under the box.
              If (alphaShape = Ashadow) Then Continue For

              offsetShadow = CType(ptrRowShadow.ToInt64 + (real_ax * bytesPerPixel), IntPtr)
              alphaShadow = ReadByte(offsetShadow, aOffset)
              If (alphaShadow = Ashadow) Then Continue For

              alphaCone = matrixShadow(ay + shift, ax + shift)
              ' Where cones overlap, the strongest value is kept.
              If (alphaShadow >= alphaCone) Then Continue For

              ' Format32bppArgb is laid out in memory as blue, green, red, alpha.
              WriteByte(offsetShadow, 0, Bshadow)
              WriteByte(offsetShadow, 1, Gshadow)
              WriteByte(offsetShadow, 2, Rshadow)
              WriteByte(offsetShadow, aOffset, CByte(alphaCone))
            Catch ex As Exception
            End Try
          Next
        Next
      Next
    Next
    ' Both bitmaps are unlocked before the caller draws them.
    bitmapShape.UnlockBits(dataShape)
    bitmapShadow.UnlockBits(dataShadow)
  End Sub


  ''' <summary>
  ''' First erases pathTrans (the inner shape inset by one pixel) to full transparency, removing the
  ''' border and shadow under the body. Then it blends the body over path, so the body's edge ring
  ''' is mixed with the border colour instead of with emptiness.
  ''' </summary>
  Private Sub DrawPath(ByVal graph As Graphics, ByVal path As GraphicsPath, ByVal pathTrans As GraphicsPath, ByVal br As Brush)
    Dim brushClear As New SolidBrush(Color.FromArgb(0, 0, 0, 0))

    If AntiAlias() Then
      graph.SmoothingMode = SmoothingMode.AntiAlias
    End If

    ' SourceCopy writes the transparent brush as is instead of blending it, which actually clears
    ' the pixels.
    graph.CompositingMode = CompositingMode.SourceCopy
    graph.FillPath(brushClear, pathTrans)

    graph.CompositingMode = CompositingMode.SourceOver
    If AntiAlias() Then
      graph.SmoothingMode = SmoothingMode.AntiAlias
    End If
    graph.FillPath(br, path)
    brushClear.Dispose()
  End Sub

  ''' <summary>
  ''' Composites the final image in order: blurred shadow, border fill over the full shape, then
  ''' body, header and footer, each clipped to its band. The caller owns the returned bitmap.
  ''' </summary>
  Private Function BuildObjectPathAndShadow(ByVal pathShape As GraphicsPath, ByVal pathInner As GraphicsPath, ByVal pathInnerTrans As GraphicsPath, ByVal w As Integer, ByVal h As Integer, ByVal transx As Integer, ByVal transy As Integer, ByVal col As Color, ByVal valblur As Integer, ByVal brushFrame As Brush, ByVal brushInner As Brush, ByVal Header As Boolean, ByVal header_y As Integer, ByVal header_h As Integer, ByVal brushHeader As Brush, ByVal Footer As Boolean, ByVal footer_y As Integer, ByVal footer_h As Integer, ByVal brushFooter As Brush, ByVal thick As Integer) As Bitmap
    Dim bmp As Bitmap = New Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
    Dim g As Graphics = Graphics.FromImage(bmp)
    Dim brushClear As New SolidBrush(Color.FromArgb(0, 0, 0, 0))

    Dim brush As New SolidBrush(col)

    Dim aTrans As New Matrix
    aTrans.Translate(CSng(transx), CSng(transy))

    ' bmp1 is the shape at its own position, filled with the shadow colour. Blur uses it as the
    ' mask of pixels it must not touch.
    Dim bmp1 As New Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
    Dim g1 As Graphics = Graphics.FromImage(bmp1)
    g1.FillPath(brush, pathShape)

    Dim pathTrans As GraphicsPath = pathShape.Clone
    pathTrans.Transform(aTrans)

    Dim bmpShape As New Bitmap(w, h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
    Dim gShape As Graphics = Graphics.FromImage(bmpShape)

    If AntiAlias() Then
      gShape.SmoothingMode = SmoothingMode.AntiAlias
    End If

    ' The shadow is the shape shifted by the skew, with the unshifted shape cut out again, so only
    ' the part sticking out beyond the object remains.
    gShape.FillPath(brush, pathTrans)
    gShape.SmoothingMode = SmoothingMode.None
    gShape.CompositingMode = CompositingMode.SourceCopy
    gShape.FillPath(brushClear, pathShape)
    gShape.CompositingMode = CompositingMode.SourceOver
    Blur(bmp1, bmpShape, valblur, col.A, col.R, col.G, col.B)

    If AntiAlias() Then
      g.SmoothingMode = SmoothingMode.AntiAlias
    End If

    g.DrawImage(bmpShape, 0, 0)

    ' The whole shape is filled with the border colour; the body drawn next covers all of it
    ' except a ring of thickness thick.
    If thick > 0 Then
      g.FillPath(brushFrame, pathShape)
    End If

    Dim hBody1 As Integer
    Dim hBody2 As Integer

    ' Clips the body to the band between header and footer. With inty 1, a header height of 15,
    ' thick 1 and footer_y 222, the body spans rows 17 to 220. Rows 16 and 221 keep the border
    ' colour as divider lines.
    If Header Or Footer Then
      If Header And Footer Then
        hBody1 = header_y + header_h + thick
        hBody2 = footer_y - thick
      ElseIf Header Then
        hBody1 = header_y + header_h + thick
        hBody2 = h
      ElseIf Footer Then
        hBody1 = 0
        hBody2 = footer_y - thick
      End If
      g.SetClip(New Rectangle(0, hBody1, w, hBody2 - hBody1))
    End If

    DrawPath(g, pathInner, pathInnerTrans, brushInner)

    If Header Then
      ' The header and footer use the same inner path as the body, so their corners follow the
      ' shape; only the clip and the brush differ.
      g.SetClip(New Rectangle(0, header_y, w, header_h))
      DrawPath(g, pathInner, pathInnerTrans, brushHeader)
    End If
    If Footer Then
      g.SetClip(New Rectangle(0, footer_y, w, footer_h))
      DrawPath(g, pathInner, pathInnerTrans, brushFooter)
    End If

    ' Only the returned bitmap survives; all the scratch bitmaps, graphics, brushes and paths are
    ' released here.
    g.Dispose()
    g1.Dispose()
    gShape.Dispose()
    bmp1.Dispose()
    bmpShape.Dispose()
    brushClear.Dispose()
    brush.Dispose()
    pathTrans.Dispose()
    aTrans.Dispose()
    Return bmp
  End Function

  ''' <summary>
  ''' Adds a closed outline running clockwise from the top edge: each straight edge is followed by a
  ''' quarter arc of diameter radius*2. With radius 0 only the four edges are added. Coordinates are
  ''' truncated with Int.
  ''' </summary>
  Public Sub AddRoundRect(ByVal gp As GraphicsPath, ByVal X As Double, _
                   ByVal Y As Double, ByVal width As Double, ByVal height As Double, _
                   ByVal radius As Double)

    With gp
      ' GraphicsPath joins the end of each segment to the start of the next, so the outline stays
      ' continuous even where a line end and the following arc start differ.
      .AddLine(CInt(Int(X + radius)), CInt(Int(Y)), CInt(Int(X + width - (radius * 2))), CInt(Int(Y)))
      If radius > 0 Then
        .AddArc(CInt(Int(X + width - (radius * 2))), CInt(Int(Y)), CInt(Int(radius * 2)), CInt(Int(radius * 2)), 270, 90)
      End If

      .AddLine(CInt(Int(X + width)), CInt(Int(Y + radius)), CInt(Int(X + width)), CInt(Int(Y + height - (radius * 2))))
      If radius > 0 Then
        .AddArc(CInt(Int(X + width - (radius * 2))), CInt(Int(Y + height - (radius * 2))), CInt(Int(radius * 2)), CInt(Int(radius * 2)), 0, 90)
      End If

      .AddLine(CInt(Int(X + width - (radius * 2))), CInt(Int(Y + height)), CInt(Int(X + radius)), CInt(Int(Y + height)))
      If radius > 0 Then
        .AddArc(CInt(Int(X)), CInt(Int(Y + height - (radius * 2))), CInt(Int(radius * 2)), CInt(Int(radius * 2)), 90, 90)
      End If

      .AddLine(CInt(Int(X)), CInt(Int(Y + height - (radius * 2))), CInt(Int(X)), CInt(Int(Y + radius)))
      If radius > 0 Then
        .AddArc(CInt(Int(X)), CInt(Int(Y)), CInt(Int(radius * 2)), CInt(Int(radius * 2)), 180, 90)
      End If
      .CloseFigure() ' End the current figure and add the end-point of this figure (which is the start-point of this figure) to the StartFigure
    End With
  End Sub

  ''' <summary>
  ''' Returns a new brush for the frame rectangle, which the caller must dispose. Gradient ends sit
  ''' on the frame corners, so the gradient spans exactly the given area. A style outside 0 to 5
  ''' returns Nothing.
  ''' </summary>
  Private Function GetBrush(ByVal GradientStyle As Integer, ByVal col1 As Color, ByVal col2 As Color, ByVal frx As Integer, ByVal fry As Integer, ByVal frw As Integer, ByVal frh As Integer) As Brush
    Dim brush As Brush = Nothing
    Select Case GradientStyle
      Case 0  '0 No Gradient (Simple color)
        brush = New SolidBrush(col1)
      Case 1  '1 vertical
        ' Colour changes from left to right across the frame width.
        Dim lbrush As LinearGradientBrush = New LinearGradientBrush(New Point(frx, fry), New Point(frx + frw, fry), col1, col2)
        lbrush.GammaCorrection = True
        brush = lbrush
      Case 2  '2 horizontal
        ' Colour changes from top to bottom across the frame height.
        Dim lbrush As LinearGradientBrush = New LinearGradientBrush(New Point(frx, fry), New Point(frx, fry + frh), col1, col2)
        lbrush.GammaCorrection = True
        brush = lbrush
      Case 3  ' diagonal (down)
        Dim lbrush As LinearGradientBrush = New LinearGradientBrush(New Point(frx, fry), New Point(frx + frw, fry + frh), col1, col2)
        lbrush.GammaCorrection = True
        brush = lbrush
      Case 4 'diagonal (up)
        ' Runs from the bottom-left to the top-right corner.
        Dim lbrush As LinearGradientBrush = New LinearGradientBrush(New Point(frx, fry + frh), New Point(frx + frw, fry), col1, col2)
        lbrush.GammaCorrection = True
        brush = lbrush
      Case 5  '5 Radial
        Dim path As New System.Drawing.Drawing2D.GraphicsPath
        ' The radius is half the diagonal, so the circle encloses the frame. For a 287 by 237
        ' frame the radius is about 186.1, the circle is 372 pixels wide and the shift is
        ' Int(143.5-186.1)=-43 and Int(118.5-186.1)=-68, which moves its centre near the middle of
        ' the frame.
        Dim radius As Double = System.Math.Sqrt((((frw * frw) / 4) + (((frh * frh) / 4))))
        path.AddEllipse(New Rectangle(frx, fry, CInt(Int(2 * radius)), CInt(Int(2 * radius))))
        Dim pthGrBrush As New PathGradientBrush(path)
        pthGrBrush.CenterColor = col1
        pthGrBrush.SurroundColors = New Color() {col2}
        Dim p As PointF = pthGrBrush.CenterPoint
        p.X = CSng(frx + radius)
        p.Y = CSng(fry + radius)
        pthGrBrush.CenterPoint = p
        p.X = CSng(Int(frw / 2 - radius))
        p.Y = CSng(Int(frh / 2 - radius))
        pthGrBrush.TranslateTransform(p.X, p.Y)
        brush = pthGrBrush
    End Select

    Return brush
  End Function

  ''' <summary>
  ''' Derives the geometry from the light, elevation, blur and border settings, resolves every
  ''' colour string through the kernel palette, builds the body, header and footer brushes, and
  ''' stores the rendered bitmap in m_bmpbox.
  ''' </summary>
  Private Sub Calcul(ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
    If m_bmpbox IsNot Nothing Then
      m_bmpbox = Nothing
    End If

    Dim skewX As Integer
    Dim skewY As Integer
    Dim border_red As Integer
    Dim border_green As Integer
    Dim border_blue As Integer
    Dim border_alpha As Integer
    Dim border_thick As Integer

    ' Shadow offset from the light direction. With angle 135 and elevation 14, cos is -0.707 and
    ' sin 0.707, so skewX = Int(9.9) = 9 and skewY = 9.
    skewX = CInt(Int(-m_Elevation * Math.Cos(m_LightAngle * 2 * 3.14159 / 360)))
    skewY = CInt(Int(m_Elevation * Math.Sin(m_LightAngle * 2 * 3.14159 / 360)))

    Dim pos_x As Integer
    Dim pos_y As Integer
    Dim res_w As Integer
    Dim res_h As Integer
    ' A positive skew keeps the shape at the origin and reserves space on the right or bottom for
    ' the shadow. A negative skew moves the shape right or down by the same amount.
    If skewX >= 0 Then
      pos_x = xi
      res_w = wi - skewX
    Else
      pos_x = xi - skewX
      res_w = wi + skewX
    End If
    If skewY >= 0 Then
      pos_y = yi
      res_h = hi - skewY
    Else
      pos_y = yi - skewY
      res_h = hi + skewY
    End If

    Dim extraX As Double = 0
    If AntiAlias() Then
      extraX = 0.5
    End If
    ' Further reserves half the blur, plus half a pixel when anti-aliasing. For a 300 by 250
    ' object with skew 9, blur 5 and roundness 5, this gives a 288 by 238 shape.
    res_w = CInt(Int(res_w - (m_ShadowBlur / 2 + extraX)))
    res_h = CInt(Int(res_h - (m_ShadowBlur / 2 + extraX)))

    ' BEGIN: Find Object Border Color
    Dim idx As Integer
    Dim pR As Integer
    Dim pG As Integer
    Dim pB As Integer
    Dim bs As Double

    ' The lookup returns opacity as a fraction in bs together with the RGB components; alpha is
    ' that fraction scaled to 0 to 255.
    m_kernel.FindColorInPalette(m_BorderColor, bs, pR, pG, pB, idx, -1)
    border_alpha = CInt(bs * 255)

    border_red = pR
    border_green = pG
    border_blue = pB
    ' END: Find Routine

    Dim bordercolor As Color = Color.FromArgb(border_alpha, border_red, border_green, border_blue)
    border_thick = m_BorderThickness
    ' A fully transparent border colour is treated as no border, so the body fills the whole
    ' shape.
    If bs = 0.0 Then border_thick = 0 'Invisible

    Dim intx As Integer
    Dim inty As Integer
    Dim intw As Integer
    Dim inth As Integer

    ' The inner rectangle is inset by the border on each side: 288 by 238 with border 1 gives an
    ' inner rectangle of 286 by 236 at (1, 1).
    intx = pos_x + border_thick
    inty = pos_y + border_thick
    intw = res_w - border_thick * 2
    inth = res_h - border_thick * 2

    Dim pathShape As New GraphicsPath
    Dim pathInner As New GraphicsPath
    Dim pathInnerTrans As New GraphicsPath

    'Estimated cut in the inner object
    '*********************************
    Select Case m_Shape
      ' Shapes 0 and 1 are rounded rectangles, 2 and 3 ellipses, 4 a diamond; 1 and 3 force equal
      ' sides. Any other value leaves the paths empty.
      Case 0
        AddRoundRect(pathShape, pos_x, pos_y, res_w, res_h, m_ShapeRoundness)
        AddRoundRect(pathInner, intx, inty, intw, inth, m_ShapeRoundness)
        AddRoundRect(pathInnerTrans, intx + 1, inty + 1, intw - 2, inth - 2, m_ShapeRoundness)
      Case 1
        ' The outer and inner squares each take their own smaller side: 288 by 238 becomes 238 by
        ' 238 and 286 by 236 becomes 236 by 236.
        If res_w <= res_h Then
          res_h = res_w
        Else
          res_w = res_h
        End If
        If intw <= inth Then
          inth = intw
        Else
          intw = inth
        End If
        AddRoundRect(pathShape, pos_x, pos_y, res_w, res_h, m_ShapeRoundness)
        AddRoundRect(pathInner, intx, inty, intw, inth, m_ShapeRoundness)
        AddRoundRect(pathInnerTrans, intx + 1, inty + 1, intw - 2, inth - 2, m_ShapeRoundness)
      Case 2
        pathShape.AddEllipse(New Rectangle(pos_x, pos_y, res_w, res_h))
        pathInner.AddEllipse(New Rectangle(intx, inty, intw, inth))
        pathInnerTrans.AddEllipse(New Rectangle(intx + 1, inty + 1, intw - 2, inth - 2))
      Case 3
        If res_w <= res_h Then
          res_h = res_w
        Else
          res_w = res_h
        End If
        If intw <= inth Then
          inth = intw
        Else
          intw = inth
        End If
        pathShape.AddEllipse(New Rectangle(pos_x, pos_y, res_w, res_h))
        pathInner.AddEllipse(New Rectangle(intx, inty, intw, inth))
        pathInnerTrans.AddEllipse(New Rectangle(intx + 1, inty + 1, intw - 2, inth - 2))
      Case 4
        Dim p1 As New List(Of Point)
        ' Diamond vertices: top middle, left middle, bottom middle, right middle. The halved
        ' values are converted to Integer for each Point.
        p1.Add(New Point(pos_x + res_w / 2, pos_y))
        p1.Add(New Point(pos_x, pos_y + res_h / 2))
        p1.Add(New Point(pos_x + res_w / 2, pos_y + res_h))
        p1.Add(New Point(pos_x + res_w, pos_y + res_h / 2))
        pathShape.AddPolygon(p1.ToArray)

        Dim p2 As New List(Of Point)
        p2.Add(New Point(intx + intw / 2, inty))
        p2.Add(New Point(intx, inty + inth / 2))
        p2.Add(New Point(intx + intw / 2, inty + inth))
        p2.Add(New Point(intx + intw, inty + inth / 2))
        pathInner.AddPolygon(p2.ToArray)

        Dim p3 As New List(Of Point)
        p3.Add(New Point(intx + 1 + (intw - 2) / 2, inty + 1))
        p3.Add(New Point(intx + 1, inty + 1 + (inth - 2) / 2))
        p3.Add(New Point(intx + 1 + (intw - 2) / 2, inty + 1 + inth - 2))
        p3.Add(New Point(intx + 1 + intw - 2, inty + 1 + (inth - 2) / 2))
        pathInnerTrans.AddPolygon(p3.ToArray)
    End Select

    'Color Selections
    'Object Body Gradient Color1
    Dim bodycol1_alpha As Integer
    Dim bodycol1_red As Integer
    Dim bodycol1_green As Integer
    Dim bodycol1_blue As Integer
    m_kernel.FindColorInPalette(m_BodyGradientColor1, bs, bodycol1_red, bodycol1_green, bodycol1_blue, idx, -1)
    bodycol1_alpha = CInt(bs * 255)
    Dim bodycolor1 As Color = Color.FromArgb(bodycol1_alpha, bodycol1_red, bodycol1_green, bodycol1_blue)
    'Object Body Gradient Color 2
    Dim bodycol2_alpha As Integer
    Dim bodycol2_red As Integer
    Dim bodycol2_green As Integer
    Dim bodycol2_blue As Integer
    m_kernel.FindColorInPalette(m_BodyGradientColor2, bs, bodycol2_red, bodycol2_green, bodycol2_blue, idx, -1)
    bodycol2_alpha = CInt(bs * 255)
    Dim bodycolor2 As Color = Color.FromArgb(bodycol2_alpha, bodycol2_red, bodycol2_green, bodycol2_blue)

    'Object Header Gradient Color 1
    Dim headercol1_alpha As Integer
    Dim headercol1_red As Integer
    Dim headercol1_green As Integer
    Dim headercol1_blue As Integer
    m_kernel.FindColorInPalette(m_HeaderGradientColor1, bs, headercol1_red, headercol1_green, headercol1_blue, idx, -1)
    headercol1_alpha = CInt(bs * 255)
    Dim headercolor1 As Color = Color.FromArgb(headercol1_alpha, headercol1_red, headercol1_green, headercol1_blue)
    'Object Header Gradient Color 2
    Dim headercol2_alpha As Integer
    Dim headercol2_red As Integer
    Dim headercol2_green As Integer
    Dim headercol2_blue As Integer
    m_kernel.FindColorInPalette(m_HeaderGradientColor2, bs, headercol2_red, headercol2_green, headercol2_blue, idx, -1)
    headercol2_alpha = CInt(bs * 255)
    Dim headercolor2 As Color = Color.FromArgb(headercol2_alpha, headercol2_red, headercol2_green, headercol2_blue)

    'Object Footer Gradient Color 1
    Dim footercol1_alpha As Integer
    Dim footercol1_red As Integer
    Dim footercol1_green As Integer
    Dim footercol1_blue As Integer
    m_kernel.FindColorInPalette(m_FooterGradientColor1, bs, footercol1_red, footercol1_green, footercol1_blue, idx, -1)
    footercol1_alpha = CInt(bs * 255)
    Dim footercolor1 As Color = Color.FromArgb(footercol1_alpha, footercol1_red, footercol1_green, footercol1_blue)

    'Object Footer Gradient Color 2
    Dim footercol2_alpha As Integer
    Dim footercol2_red As Integer
    Dim footercol2_green As Integer
    Dim footercol2_blue As Integer
    m_kernel.FindColorInPalette(m_FooterGradientColor2, bs, footercol2_red, footercol2_green, footercol2_blue, idx, -1)
    footercol2_alpha = CInt(bs * 255)
    Dim footercolor2 As Color = Color.FromArgb(footercol2_alpha, footercol2_red, footercol2_green, footercol2_blue)

    ' The body gradient covers the inner rectangle plus one pixel, so the anti-aliased edge ring
    ' is also painted.
    Dim brushBody As Brush = GetBrush(m_BodyGradientStyle, bodycolor1, bodycolor2, intx, inty, intw + 1, inth + 1)
    ' With an image, the body becomes a texture: the gradient is painted first and then the image
    ' is drawn on top, either stretched or fitted into the rectangle chosen by GetBmpBestFitRect.
    If m_BodyBGFilename <> "" Then
      Using cb As New CBmp(m_BodyBGFilename)
        Dim rect As New Rectangle
        cb.GetBmpBestFitRect(res_w, res_h, rect)
        Dim bmpTexture As New Bitmap(res_w, res_h, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim gbmpTexture As Graphics = Graphics.FromImage(bmpTexture)
        gbmpTexture.FillRectangle(brushBody, 0, 0, res_w, res_h)
        If m_BodyBGBitmapKeepRatio = BgBitmapStretch Then
          cb.Draw(gbmpTexture, 0, 0, res_w, res_h)
        Else
          cb.Draw(gbmpTexture, rect.X, rect.Y, rect.Width, rect.Height)
        End If
        gbmpTexture.Dispose()
        brushBody.Dispose()
        brushBody = New TextureBrush(bmpTexture)
        bmpTexture.Dispose()
      End Using
    End If
    ' The header gradient covers only the header band at the top of the inner area.
    Dim brushHeader As Brush = GetBrush(m_HeaderGradientStyle, headercolor1, headercolor2, intx, inty, intw + 1, m_HeaderHeight + 1)
    ' The footer gradient starts FooterHeight above the bottom of the inner area, matching the
    ' footer clip used in BuildObjectPathAndShadow.
    Dim brushFooter As Brush = GetBrush(m_FooterGradientStyle, footercolor1, footercolor2, intx, inty + inth - m_FooterHeight, intw + 1, m_FooterHeight + 1)

    ' BEGIN: Find Object Shadow Color

    m_kernel.FindColorInPalette(m_ShadowColor, bs, pR, pG, pB, idx, -1)
    Dim shadow_alpha = CInt(bs * 255)

    Dim shadow_red = pR
    Dim shadow_green = pG
    Dim shadow_blue = pB
    ' END: Find Routine
    Dim shadowColor As Color = Color.FromArgb(shadow_alpha, shadow_red, shadow_green, shadow_blue)
    ' brush_border holds the border colour. It is passed as the frame brush, and brushBody, the
    ' body fill, is passed as the inner brush.
    Dim brush_border = New SolidBrush(bordercolor)
    ' The bitmap covers the full object size; the shape occupies the smaller area computed above,
    ' and the rest holds the shadow.
    m_bmpbox = BuildObjectPathAndShadow(pathShape, pathInner, pathInnerTrans, wi, hi, skewX, skewY, shadowColor, m_ShadowBlur, brush_border, brushBody, m_Header, inty, m_HeaderHeight, brushHeader, m_Footer, inty + inth - m_FooterHeight, m_FooterHeight, brushFooter, border_thick)

  End Sub

  Public Shadows Function AntiAlias() As Boolean
    ' Anti-aliasing is used only for rounded shapes; it also adds the half-pixel reduction in
    ' Calcul.
    Return (m_ShapeRoundness <> 0)
  End Function

  ''' <summary>
  ''' Values of m_BodyBGBitmapKeepRatio: stretch draws the image over the whole body, and any other
  ''' value uses the best-fit rectangle.
  ''' </summary>
  Public Const BgBitmapStretch As Integer = 0
  Public Const BgBitmapKeepRatio As Integer = 1

  ''' <summary>
  ''' Appearance settings with their defaults for new boxes. The colour strings are palette
  ''' references that Calcul resolves through FindColorInPalette.
  ''' </summary>
  Public m_Shape As Integer = 0
  Public m_ShapeRoundness As Integer = 5
  Public m_BorderThickness As Integer = 1
  Public m_BorderColor As String = "ARGB:FF000000"
  Public m_ShadowColor As String = "ARGB:80000000"
  Public m_BodyGradientColor1 As String = "GlobalColor1"
  Public m_BodyGradientColor2 As String = "GlobalColor2"
  Public m_BodyGradientStyle As Integer = 0
  Public m_LightAngle As Integer = 135
  Public m_Elevation As Integer = 14
  Public m_ShadowBlur As Integer = 5
  Public m_BodyBGFilename As String = ""
  Public m_BodyBGBitmapKeepRatio As Integer = 0
  Public m_Header As Boolean = False
  Public m_HeaderHeight As Integer = 15
  Public m_HeaderGradientStyle As Integer = 0
  Public m_HeaderGradientColor1 As String = "GlobalColor2"
  Public m_HeaderGradientColor2 As String = "GlobalColor2"
  Public m_Footer As Boolean = False
  Public m_FooterHeight As Integer = 15
  Public m_FooterGradientStyle As Integer = 0
  Public m_FooterGradientColor1 As String = "GlobalColor2"
  Public m_FooterGradientColor2 As String = "GlobalColor2"

  ''' <summary>
  ''' Cached rendering. It is discarded by Load and by image changes from the property bag, and
  ''' rebuilt on demand.
  ''' </summary>
  Public m_bmpbox As Bitmap = Nothing
  Private m_ResMan As System.Resources.ResourceManager = New System.Resources.ResourceManager("EvbeRo.strings", Me.GetType().Assembly)

  Public Overrides Function GetPropertyClass() As Object
    Return m_netcomclass
  End Function

  ''' <summary>
  ''' Keeps one TabBox per wrapper dllname in m_tabelems. The first call creates and initialises it;
  ''' later calls rebind it to this object with Reset before adding it to the page.
  ''' </summary>
  Public Overloads Overrides Sub ShowTabElement(ByVal tab As TabPage)
    Dim tb As TabBox
    If Not m_tabelems.ContainsKey(m_objectwrp.dllname) Then
      tb = New TabBox(Me, m_objectwrp)
      tb.BackColor = Color.FromKnownColor(KnownColor.Control)
      tb.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
      tb.Init()
      m_tabelems.Add(m_objectwrp.dllname, tb)
    Else
      tb = CType(m_tabelems(m_objectwrp.dllname), TabBox)
      tb.Reset(Me, m_objectwrp)
    End If
    tab.Controls.Add(tb)
  End Sub

  Public Overloads Overrides Sub SetTabOptions(ByVal tab As Object)
    tab.Init(m_objectwrp, "Box")
    tab.Visible = True
  End Sub

  Public Overloads Overrides Sub SetTabActions(ByVal tab As Object)
    Dim events() As String = Nothing
    Dim arguments() As String = Nothing
    ' Event names and their descriptions come from the wrapper and are passed side by side to the
    ' actions tab.
    m_objectwrp.GetEventsName(events)
    m_objectwrp.GetEventsDescription(arguments)
    tab.Init(m_objectwrp, "", True, True, events, arguments)
    tab.Visible = True
  End Sub

  Public Overloads Overrides Sub SetTabRollOver(ByVal tab As Object)
    tab.Init(m_objectwrp, "")
    tab.Visible = True
  End Sub

  Public Overloads Overrides Function GetTabLink(ByVal tab As Object) As Object
    Return tab
  End Function

  Public Overloads Overrides Sub SetTabPosition(ByVal tab As Object)
    tab.InitTP(m_objectwrp, True, True, True, False, False, True, True, True, True)
    tab.Visible = True
  End Sub

  ''' <summary>
  ''' obj must be an OBJBox, otherwise CType throws. All appearance fields are copied, including the
  ''' image path.
  ''' </summary>
  Public Overloads Overrides Sub CopyFrom(ByVal obj As CLMManageObject)
    Dim fromobj As OBJBox = CType(obj, OBJBox)
    m_Shape = fromobj.m_Shape
    m_ShapeRoundness = fromobj.m_ShapeRoundness
    m_BorderThickness = fromobj.m_BorderThickness
    m_BorderColor = fromobj.m_BorderColor
    m_ShadowColor = fromobj.m_ShadowColor
    m_BodyGradientColor1 = fromobj.m_BodyGradientColor1
    m_BodyGradientColor2 = fromobj.m_BodyGradientColor2
    m_BodyGradientStyle = fromobj.m_BodyGradientStyle
    m_LightAngle = fromobj.m_LightAngle
    m_Elevation = fromobj.m_Elevation
    m_ShadowBlur = fromobj.m_ShadowBlur
    m_BodyBGBitmapKeepRatio = fromobj.m_BodyBGBitmapKeepRatio
    m_BodyBGFilename = fromobj.m_BodyBGFilename
    m_Header = fromobj.m_Header
    m_HeaderHeight = fromobj.m_HeaderHeight
    m_HeaderGradientStyle = fromobj.m_HeaderGradientStyle
    m_HeaderGradientColor1 = fromobj.m_HeaderGradientColor1
    m_HeaderGradientColor2 = fromobj.m_HeaderGradientColor2
    m_Footer = fromobj.m_Footer
    m_FooterHeight = fromobj.m_FooterHeight
    m_FooterGradientStyle = fromobj.m_FooterGradientStyle
    m_FooterGradientColor1 = fromobj.m_FooterGradientColor1
    m_FooterGradientColor2 = fromobj.m_FooterGradientColor2
    ' Assigns the same Bitmap object, so both boxes share one cached rendering until one of them
    ' rebuilds.
    m_bmpbox = fromobj.m_bmpbox
  End Sub

  Public Overloads Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
    ' Size given to a newly placed box.
    w = 300
    h = 250
  End Sub 'GetDefaultWH

#Region "     ****   Dynamic linking     ****   "
  '***Dynamic DHTML V3
  Protected Overrides Sub ApplyPropertyBagToObject(ByRef jsonDataContent As LitJson.JsonData)
    ' After the base handling, an "imgFile" entry other than "NULL" sets a new absolute image path
    ' and discards the cached bitmap. Any error while reading the entry is ignored.
    MyBase.ApplyPropertyBagToObject(jsonDataContent)
    Try
      If jsonDataContent.ContainsKey("imgFile") Then
        If CStr(jsonDataContent("imgFile")) <> "NULL" Then
          m_BodyBGFilename = m_kernel.FileToAbsolutePath(CStr(jsonDataContent("imgFile")))
          m_bmpbox = Nothing
        End If
      End If
    Catch
    End Try
  End Sub


#End Region
End Class
