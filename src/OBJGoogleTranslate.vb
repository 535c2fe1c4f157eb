' Defines a page-editor object that places a Google Translate language selector on a web page.
' Init must run first, because it stores the kernel wrapper, gets the kernel, builds the property
' class and loads the bitmaps that the later methods use. Draw paints a fixed preview of the
' selector from those bitmaps and localized strings. The export methods write CSS and HTML, and
' the HTML loads Google's translate element script using the page's resource language. Load and
' Save keep no data of their own.
Imports System.Drawing
Imports System.Windows.Forms

Imports LMHypKernelWrp9
Imports LMHypPageWRP9

Public Class OBJGoogleTranslate
    Inherits KernelManageObject.CLMManageObject
    Private m_kernel As CLMKernel
    Public m_netcomclass As GoogleTranslatePropertyClass
    Public m_bmpDraw As Bitmap
    Public m_bmpThumbnail As Bitmap
    Public m_bmpComboDown As Bitmap
    Public m_bmpLogoGoogle As Bitmap

    REM Attention utiliser cette ressource qu'en mode 'lecture'
    Dim m_ResMan As New System.Resources.ResourceManager("LMGoogleTranslate.strings",  Me.GetType.Assembly)

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the private wrapper first, because every following line reaches it through the
    ''' m_objectwrp getter.
    ''' </summary>
    Public Overrides Sub Init(ByVal objet As Object)
        m_privateobjectwrp = objet

        m_objectwrp.DelayApp = 1#
        m_objectwrp.GetKernel(m_kernel)
        m_netcomclass = New GoogleTranslatePropertyClass(m_objectwrp, Me)
        m_bmpDraw = m_ResMan.GetObject("ImageDraw")

        m_bmpThumbnail = m_ResMan.GetObject("ImageThumbnail")
        ' Only the thumbnail has magenta keyed out, and the other bitmaps are drawn as stored.
        m_bmpThumbnail.MakeTransparent(Color.Magenta)

        m_bmpComboDown = m_ResMan.GetObject("EditComboDown")
        m_bmpLogoGoogle = m_ResMan.GetObject("MiniLogoGoogle")

        Me.SupportsApparition = True

    End Sub

    Public Overrides ReadOnly Property ObjectName() As String
        Get
            ' Before Init the wrapper is Nothing, so the name is empty instead of throwing.
            If m_objectwrp Is Nothing Then Return ""
            Return m_objectwrp.objectname
        End Get
    End Property

    Public ReadOnly Property m_objectwrp() As CLMObject
        Get
            Return m_privateobjectwrp
        End Get
    End Property

    ''' <summary>
    ''' Reads nothing, because the object has no persisted settings, and always reports success.
    ''' </summary>
    Public Overrides Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Load = True
    End Function

    Public Overrides Function SetPageMarkerTag() As String
        Return "GoogleTranslate {"
    End Function

    Public Overrides Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Save = True
    End Function

    ''' <summary>
    ''' Ignores wi and hi and draws a fixed 168x22 box. For example, with xi = 0 and a 17 px arrow
    ''' bitmap, the arrow is drawn at x = 168 - 17 - 1 = 150, inside the right border.
    ''' </summary>
    Public Overrides Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        Dim w As Integer = 168
        Dim h As Integer = 22
        Dim brush As SolidBrush = New SolidBrush(Color.White)
        Dim pen As Pen = New Pen(Color.Black)

        graf.FillRectangle(brush, xi, yi, w, h)
        ' Subtracts 1 because DrawRectangle covers width + 1 pixels, which keeps the border within
        ' the filled 168x22 area.
        graf.DrawRectangle(pen, xi, yi, w-1, h-1)
        brush.Dispose()
        pen.Dispose()

        Dim wb As Integer = m_bmpComboDown.Width
        graf.DrawImage(m_bmpComboDown, xi + w - wb  - 1, yi + 1)

        Dim font As Font = New Font("Arial", 9, FontStyle.Regular)
        TextRenderer.DrawText(graf, m_ResMan.GetString("S_SELECTLANGUAGE"), font, New Point(xi + 4, yi + 3), Color.Black)
        font.Dispose()

        font = New Font("Arial", 8.5, FontStyle.Regular)
        Dim strPoweredBy As String = m_ResMan.GetString("S_POWEREDBY")
        ' The caption line starts at yi + 25, just below the 22 px box, and 4 px left of it.
        TextRenderer.DrawText(graf, strPoweredBy, font, New Point(xi - 4, yi + 25), Color.Gray)
        ' The width is measured with GDI+ while the text is drawn with TextRenderer, so the logo
        ' position that follows it is approximate.
        Dim tailleEcrite As SizeF = graf.MeasureString(strPoweredBy, font)

        graf.DrawImage(m_bmpLogoGoogle, xi - 4 + tailleEcrite.Width + 4, yi + 27)
        font.Dispose()
        font = New Font("Arial", 9, FontStyle.Bold)
        TextRenderer.DrawText(graf, m_ResMan.GetString("S_TRANSLATE"), font, New Point(xi - 4 + tailleEcrite.Width + 2 + m_bmpLogoGoogle.Width, yi + 25), Color.Black)
        font.Dispose()
    End Sub

    Public Overrides Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        graf.DrawImage(m_bmpThumbnail, 0, 0, wi, hi)
    End Sub

    Public Overrides Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
        ' Count here is the character count of the string. Both branches write the base CSS, and
        ' only a framed export adds a rule sizing the "Inner" div to w by h.
        If strCSSFrame.Count <= 0 Then
            Call MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
        Else
            Call MyBase.ExportCSSObject(fio, strCSSObj, strCSSFrame, userid, zindex, visible, x, y, w, h)
            fio.WriteString("#" + userid + "Inner {width:" + CStr(w) + "px;height:" + CStr(h) + "px;}")
        End If

        ExportCSSObject = True
    End Function
    ''' <summary>
    ''' Needs m_kernel from Init. It looks up the current page object by its name and returns its
    ''' WebResLang for the script's pageLanguage.
    ''' </summary>
    Public Function GetLanguageCode() As String
        Dim pageObj As CLMPage = Nothing

        Call m_kernel.GetObjectFromName(m_kernel.GetPageObjectName(), pageObj)

        GetLanguageCode = pageObj.WebResLang
    End Function

    'html
    Public Overrides Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        ' With a frame, the widget renders into the userid + "Inner" div nested in the frame
        ' markup. Without one, it renders into the outer div. In both cases the callback function
        ' is defined before the script whose cb parameter names it.
        If strFrameStart.Count > 0 Then
            fio.WriteString("<div id='" + userid + "'>")
            fio.WriteString("    " + strFrameStart)
            fio.WriteString("  <div id='" + userid + "Inner'>")
            fio.WriteString("     <script>function googleTranslateElementInit() {new google.translate.TranslateElement({pageLanguage: '" + GetLanguageCode() + "'}, '" + userid + "Inner');}</script>")
            fio.WriteString("     <script src='http://translate.google.com/translate_a/element.js?cb=googleTranslateElementInit'></script>")
            fio.WriteString("  </div>")
            fio.WriteString("  " + strFrameEnd)
            fio.WriteString("</div>")
        Else
            fio.WriteString("<div id='" + userid + "'>")
            fio.WriteString("   <script>function googleTranslateElementInit() {new google.translate.TranslateElement({pageLanguage: '" + GetLanguageCode() + "'}, '" + userid + "');}</script>")
            fio.WriteString("   <script src='http://translate.google.com/translate_a/element.js?cb=googleTranslateElementInit'></script>")
            fio.WriteString("</div>")
        End If
        ExportHTMLLayoutObjectPre = True
    End Function

    Public Overrides Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        ' Registers the object in the page's LMObjects array as a plain LMObjWeb built from the
        ' base parameters.
        fio.WriteString("LMObjects[objindex++] = LMObjWeb(" + strBaseParam + ");")
        ExportToDHTML = True
    End Function


    Public Overrides Function GetPresetName() As String
        GetPresetName = "GoogleTranslate"
    End Function

    ''' <summary>
    ''' Returns the property class built in Init, which is Nothing if Init has not run.
    ''' </summary>
    Public Overrides Function GetPropertyClass() As Object
        GetPropertyClass = m_netcomclass
    End Function

    Public Overrides Sub ShowTabElement(ByVal tab As System.Windows.Forms.TabPage)

    End Sub

    Public Overrides Sub SetTabOptions(ByVal tab As Object)
        ' tab is passed as Object, so Init and Visible are bound late and resolved only at run
        ' time.
        tab.Init(m_objectwrp, "GoogleTranslate")
        tab.Visible = True
    End Sub

    Public Overrides Sub CopyFrom(ByVal obj As KernelManageObject.CLMManageObject)
        Dim opt As OBJGoogleTranslate = obj
    End Sub

    ''' <summary>
    ''' 45 px of height leaves room for the 22 px box plus the caption line drawn at yi + 25.
    ''' </summary>
    Public Overrides Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        w = 200
        h = 45
    End Sub

    Public Overrides Function WantLink() As Integer
        WantLink = 0
    End Function

    Public Overrides Function WantDefaultMouseEvents() As Boolean
        WantDefaultMouseEvents = False
    End Function

    Public Overrides Function WantDefaultVisualActions() As Boolean
        WantDefaultVisualActions = True
    End Function

    Public Overrides Function WantDefaultControlBarActions() As Boolean
        WantDefaultControlBarActions = False
    End Function

    Public Overrides Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        ' The object can be moved, but none of the four edges is anchored and proportional sizing
        ' is not forced.
        bMove = True
        bForceProportional = False
        bLeft = False
        bTop = False
        bRight = False
        bBottom = False
    End Sub

    Public Overrides Sub SetTabPosition(ByVal tab As Object)
        tab.InitTP(m_objectwrp, False, False, False, False, False, False, False, False, True)
        tab.Visible = True
    End Sub

End Class
