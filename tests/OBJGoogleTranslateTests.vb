''' <summary>
''' Each job of OBJGoogleTranslate, after Init with the stand-in editor's wrapper, kernel and page.
''' </summary>
Public Class OBJGoogleTranslateTests

    ' The colour of the blank placeholder bitmaps in src/Resources.
    Private Shared ReadOnly Placeholder As Color = Color.FromArgb(212, 208, 200)

    ''' <summary>
    ''' Another kind of editor object, with the host's defaults.
    ''' </summary>
    Private Class OtherObject
        Inherits CLMManageObject
    End Class

    ''' <summary>
    ''' Each call builds a fresh kernel whose current page is "page1" with language "fr", so tests
    ''' share no state and every export expects pageLanguage 'fr'.
    ''' </summary>
    Private Shared Function NewObject(ByVal name As String) As OBJGoogleTranslate
        Dim kernel As New CLMKernel
        kernel.AddObject("page1", New CLMPage With {.WebResLang = "fr"})
        Dim obj As New OBJGoogleTranslate
        obj.Init(New CLMObject(kernel, name))
        Return obj
    End Function

    ''' <summary>
    ''' All three export steps go into one string with fixed arguments: z-index 3, visible, position
    ''' 10, 20 and size 200 x 45. Each step must return True.
    ''' </summary>
    Private Shared Function Export(ByVal frameStart As String, ByVal strCSSFrame As String) As String
        Dim obj = NewObject("gt1")
        Dim writer As New StringWriter
        Dim fio As New KernFileIO.KernFileIO(writer)
        Assert.True(obj.ExportCSSObject(fio, "color:red;", strCSSFrame, "gt1", 3, True, 10, 20, 200, 45))
        Assert.True(obj.ExportHTMLLayoutObjectPre(fio, frameStart, "</span>", "", "gt1", 0))
        Assert.True(obj.ExportToDHTML(fio, "gt1", "'gt1'"))
        Return writer.ToString()
    End Function

    ''' <summary>
    ''' With no frame markup, the test expects the base rule followed by "color:red;", no Inner
    ''' element, and a translate element built on the outer id gt1.
    ''' </summary>
    <Fact>
    Public Sub ExportWithoutFrameRendersIntoTheOuterDiv()
        Dim page = Export("", "")
        Assert.Contains("#gt1 {position:absolute;left:10px;top:20px;width:200px;height:45px;z-index:3;visibility:visible;color:red;}", page)
        Assert.DoesNotContain("Inner", page)
        Assert.Contains("new google.translate.TranslateElement({pageLanguage: 'fr'}, 'gt1');", page)
        Assert.Contains("LMObjects[objindex++] = LMObjWeb('gt1');", page)
    End Sub

    ''' <summary>
    ''' With frame markup, the test expects the frame's start and end markup in the page. It also
    ''' expects an inner gt1Inner rule sized to the object's 200 x 45, and the translate element
    ''' built on gt1Inner instead of gt1.
    ''' </summary>
    <Fact>
    Public Sub ExportWithFrameRendersIntoTheSizedInnerDiv()
        Dim page = Export("<span class='frame'>", "border:1px solid;")
        Assert.Contains("#gt1 {position:absolute;", page)
        Assert.Contains("#gt1Inner {width:200px;height:45px;}", page)
        Assert.Contains("<span class='frame'>", page)
        Assert.Contains("</span>", page)
        Assert.Contains("new google.translate.TranslateElement({pageLanguage: 'fr'}, 'gt1Inner');", page)
    End Sub

    ''' <summary>
    ''' Drawn at 10, 10 with size 200 x 45, the box border runs from x 10 to 177 and y 10 to 31, so
    ''' it is 168 wide. Pixel 178 lies outside it and keeps the red background, while 159, 20 is the
    ''' white inside.
    ''' </summary>
    <Fact>
    Public Sub DrawPutsTheBoxBorderAndArrowWhereTheCommentsSay()
        Dim obj = NewObject("gt1")
        Using bmp As New Bitmap(220, 70), graf As Graphics = Graphics.FromImage(bmp)
            graf.Clear(Color.Red)
            obj.Draw(graf, 10, 10, 200, 45)
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(10, 10).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), bmp.GetPixel(177, 31).ToArgb())
            Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(178, 20).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(159, 20).ToArgb())
            ' The 17 x 20 arrow: x from 10 + 168 - 17 - 1 = 160 to 176, y from 11 to 30.
            Assert.Equal(Placeholder.ToArgb(), bmp.GetPixel(160, 11).ToArgb())
            Assert.Equal(Placeholder.ToArgb(), bmp.GetPixel(176, 30).ToArgb())
        End Using
        ' The thumbnail is expected to show the placeholder colour near its bottom-right corner,
        ' at 46, 46 of 48 x 48.
        Using bmp As New Bitmap(48, 48), graf As Graphics = Graphics.FromImage(bmp)
            obj.DrawThumbnail(graf, 48, 48)
            Assert.Equal(Placeholder.ToArgb(), bmp.GetPixel(46, 46).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' None of the four base properties may be browsable. Building the property class for another
    ''' kind of object must throw InvalidCastException.
    ''' </summary>
    <Fact>
    Public Sub PropertyGridHidesTheBaseLinkAndActions()
        Dim names = From p As PropertyDescriptor In TypeDescriptor.GetProperties(NewObject("gt1").GetPropertyClass(), {BrowsableAttribute.Yes}) Select p.Name
        Assert.Empty(names.Intersect({"Link", "ToolTip", "RollOver", "Event_Action"}))
        Dim wrapper As New CLMObject(New CLMKernel, "other")
        Assert.Throws(Of InvalidCastException)(Function() New GoogleTranslatePropertyClass(wrapper, New OtherObject))
    End Sub

    ''' <summary>
    ''' The options tab is expected to be named GoogleTranslate. The position tab gets nine flags
    ''' with only the last True. Both tabs hold the same wrapper and are made visible.
    ''' </summary>
    <Fact>
    Public Sub TabsGetTheObjectAndShow()
        Dim obj = NewObject("gt1")
        Dim tabOptions As New CLMTabOptions
        Dim tabPosition As New CLMTabPosition
        obj.SetTabOptions(tabOptions)
        obj.SetTabPosition(tabPosition)
        Assert.Equal("GoogleTranslate", tabOptions.Name)
        Assert.Equal("gt1", tabOptions.ObjectWrp.objectname)
        Assert.True(tabOptions.Visible)
        Assert.Equal({False, False, False, False, False, False, False, False, True}, tabPosition.Flags)
        Assert.Same(tabOptions.ObjectWrp, tabPosition.ObjectWrp)
        Assert.True(tabPosition.Visible)
    End Sub

    ''' <summary>
    ''' Save and Load are expected to return True. CopyFrom must keep the copy's own name and throw
    ''' InvalidCastException for another kind of object.
    ''' </summary>
    <Fact>
    Public Sub ObjectInThePageIsNamedSavedLoadedAndCopied()
        Assert.Equal("", New OBJGoogleTranslate().ObjectName)
        Dim obj = NewObject("gt1")
        Assert.Equal("gt1", obj.ObjectName)
        Assert.True(obj.SupportsApparition)
        Dim saved As New StringWriter
        Assert.True(obj.Save(New KernFileIO.KernFileIO(saved)))
        Assert.True(obj.Load(New KernFileIO.KernFileIO(saved)))
        Dim copy = NewObject("gt2")
        copy.CopyFrom(obj)
        Assert.Equal("gt2", copy.ObjectName)
        Assert.Throws(Of InvalidCastException)(Sub() copy.CopyFrom(New OtherObject))
    End Sub

End Class
