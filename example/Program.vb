''' <summary>
''' Does the website editor's part with one OBJGoogleTranslate, through the stand-in's classes in stubs/.
''' Arguments: output folder, page language code, object id, and optionally the frame's start and end markup.
''' </summary>
Module Program

    ''' <summary>
    ''' Arguments are read by position: args(0) is the output folder, args(1) the page language code
    ''' and args(2) the object id. Fewer than three arguments throws IndexOutOfRangeException before
    ''' anything is written.
    ''' </summary>
    Sub Main(ByVal args As String())
        Dim outdir As String = args(0)
        Directory.CreateDirectory(outdir)
        Dim userid As String = args(2)
        ' A missing frame argument becomes an empty string. An empty frameStart also leaves out
        ' the frame border CSS on the ExportCSSObject call below.
        Dim frameStart As String = If(args.Length > 3, args(3), "")
        Dim frameEnd As String = If(args.Length > 4, args(4), "")

        ' AddObject with a CLMPage makes "page" the kernel's current page. The tests show the
        ' exported script's pageLanguage coming from the page registered this way.
        Dim kernel As New CLMKernel
        kernel.AddObject("page", New CLMPage With {.WebResLang = args(1)})
        Dim obj As New OBJGoogleTranslate
        ' The name comes from the wrapper given to Init, so it reads empty before Init and the id
        ' afterwards.
        Console.WriteLine("ObjectName before Init: '" & obj.ObjectName & "'")
        obj.Init(New CLMObject(kernel, userid))
        Console.WriteLine("ObjectName after Init: '" & obj.ObjectName & "'")
        Console.WriteLine("Preset: " & obj.GetPresetName())
        Dim w, h As Integer
        ' GetDefaultWH fills w and h through ByRef. If they stayed 0, New Bitmap(w, h) below would
        ' throw ArgumentException.
        obj.GetDefaultWH(w, h)
        Console.WriteLine("Default size: " & w & " x " & h)
        Dim bMove, bForceProportional, bLeft, bTop, bRight, bBottom As Boolean
        obj.GetAnchorFlags(bMove, bForceProportional, bLeft, bTop, bRight, bBottom)
        Console.WriteLine("Anchor: move " & bMove & ", proportional " & bForceProportional & ", left " & bLeft & ", top " & bTop & ", right " & bRight & ", bottom " & bBottom)
        Console.WriteLine("WantLink " & obj.WantLink() & ", mouse events " & obj.WantDefaultMouseEvents() & ", visual actions " & obj.WantDefaultVisualActions() & ", control bar actions " & obj.WantDefaultControlBarActions())

        ' The preview is drawn at the origin on a white background, so the saved PNG shows only
        ' what Draw paints.
        Using bmp As New Bitmap(w, h), graf As Graphics = Graphics.FromImage(bmp)
            graf.Clear(Color.White)
            obj.Draw(graf, 0, 0, w, h)
            bmp.Save(Path.Combine(outdir, "preview.png"), Imaging.ImageFormat.Png)
        End Using
        ' This bitmap is not cleared, so any pixel DrawThumbnail leaves untouched stays
        ' transparent.
        Using bmp As New Bitmap(32, 32), graf As Graphics = Graphics.FromImage(bmp)
            obj.DrawThumbnail(graf, 32, 32)
            bmp.Save(Path.Combine(outdir, "thumbnail.png"), Imaging.ImageFormat.Png)
        End Using

        ' Each WriteString becomes one line. The order is the marker comment, the style block, the
        ' layout markup, then the script. End Using flushes and closes the file.
        Using writer As New StreamWriter(Path.Combine(outdir, "export.html"))
            Dim fio As New KernFileIO.KernFileIO(writer)
            fio.WriteString("<!-- " & obj.SetPageMarkerTag() & " -->")
            fio.WriteString("<style>")
            ' Here z-index is 1, the object is visible and sits at 10, 10 with its default size.
            ' For a 200 x 45 size, the rule would read
            ' left:10px;top:10px;width:200px;height:45px;z-index:1.
            obj.ExportCSSObject(fio, "", If(frameStart = "", "", "border:1px solid gray;"), userid, 1, True, 10, 10, w, h)
            fio.WriteString("</style>")
            obj.ExportHTMLLayoutObjectPre(fio, frameStart, frameEnd, "", userid, 0)
            fio.WriteString("<script>")
            ' The id is passed quoted as a script string literal, as in LMObjWeb('gt1') in the
            ' tests.
            obj.ExportToDHTML(fio, userid, "'" & userid & "'")
            fio.WriteString("</script>")
        End Using
        Console.WriteLine("Wrote preview.png, thumbnail.png and export.html in " & outdir)

        ' Only properties marked Browsable count, which are the ones a property grid would show.
        Dim names = From p As PropertyDescriptor In TypeDescriptor.GetProperties(obj.GetPropertyClass(), {BrowsableAttribute.Yes}) Select p.Name
        Console.WriteLine("Property grid: " & String.Join(", ", names))

        Dim tabOptions As New CLMTabOptions
        Dim tabPosition As New CLMTabPosition
        obj.SetTabOptions(tabOptions)
        obj.SetTabPosition(tabPosition)
        Console.WriteLine("Options tab: " & tabOptions.Name & ", visible " & tabOptions.Visible)
        Console.WriteLine("Position tab: " & String.Join(", ", tabPosition.Flags) & ", visible " & tabPosition.Visible)

        Dim saved As New StringWriter
        ' The character count shows how much Save wrote into the StringWriter.
        Console.WriteLine("Save: " & obj.Save(New KernFileIO.KernFileIO(saved)) & ", " & saved.ToString().Length & " characters written")
        Console.WriteLine("Load: " & obj.Load(New KernFileIO.KernFileIO(saved)))
        Dim copy As New OBJGoogleTranslate
        ' The copy gets its own wrapper name, the id plus "Copy". The tests expect CopyFrom to
        ' keep that name.
        copy.Init(New CLMObject(kernel, userid & "Copy"))
        copy.CopyFrom(obj)
        Console.WriteLine("CopyFrom into " & copy.ObjectName & ": done")
    End Sub

End Module
