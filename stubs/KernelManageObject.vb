' Stand-in for the website editor that loads this object: the base of its editor objects, and the
' options and position tabs that it hands to them.
Namespace KernelManageObject

    ''' <summary>
    ''' Base of every editor object. The editor creates the object, calls Init with its wrapper, then
    ''' the overridables below; each default is the plain one of an object that does nothing more.
    ''' </summary>
    Public MustInherit Class CLMManageObject
        Protected m_privateobjectwrp As Object
        Public Property SupportsApparition As Boolean

        Public Sub New()
        End Sub

        Public Overridable Sub Init(ByVal objet As Object)
            m_privateobjectwrp = objet
        End Sub

        Public Overridable ReadOnly Property ObjectName() As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
            Return True
        End Function

        Public Overridable Function SetPageMarkerTag() As String
            Return ""
        End Function

        Public Overridable Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        Public Overridable Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        End Sub

        ''' <summary>
        ''' Writes the object's base rule: its place, size, stacking and visibility, then strCSSObj.
        ''' </summary>
        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            fio.WriteString("#" & userid & " {position:absolute;left:" & x & "px;top:" & y & "px;width:" & w & "px;height:" & h &
                            "px;z-index:" & zindex & ";visibility:" & If(visible, "visible", "hidden") & ";" & strCSSObj & "}")
            Return True
        End Function

        Public Overridable Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
            Return True
        End Function

        Public Overridable Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
            Return True
        End Function

        Public Overridable Function GetPresetName() As String
            Return ""
        End Function

        Public Overridable Function GetPropertyClass() As Object
            Return Nothing
        End Function

        Public Overridable Sub ShowTabElement(ByVal tab As TabPage)
        End Sub

        Public Overridable Sub SetTabOptions(ByVal tab As Object)
        End Sub

        Public Overridable Sub SetTabPosition(ByVal tab As Object)
        End Sub

        Public Overridable Sub CopyFrom(ByVal obj As CLMManageObject)
        End Sub

        Public Overridable Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        End Sub

        Public Overridable Function WantLink() As Integer
            Return 0
        End Function

        Public Overridable Function WantDefaultMouseEvents() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultVisualActions() As Boolean
            Return True
        End Function

        Public Overridable Function WantDefaultControlBarActions() As Boolean
            Return True
        End Function

        Public Overridable Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        End Sub
    End Class

    ''' <summary>
    ''' The editor's options tab: keeps the object and the name that SetTabOptions gives it.
    ''' </summary>
    Public Class CLMTabOptions
        Public ObjectWrp As Object
        Public Name As String
        Public Visible As Boolean

        Public Sub Init(ByVal objet As Object, ByVal name As String)
            ObjectWrp = objet
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' The editor's position tab: keeps the object and the nine flags that SetTabPosition gives it.
    ''' </summary>
    Public Class CLMTabPosition
        Public ObjectWrp As Object
        Public Flags As Boolean()
        Public Visible As Boolean

        Public Sub InitTP(ByVal objet As Object, ByVal ParamArray flags As Boolean())
            ObjectWrp = objet
            Me.Flags = flags
        End Sub
    End Class

End Namespace
