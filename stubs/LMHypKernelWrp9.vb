' Stand-in for the website editor that loads this object: its kernel, its wrapper of one object and
' its page.
Namespace LMHypKernelWrp9

    ''' <summary>
    ''' The editor's kernel: the objects of the site by name, and the current page.
    ''' </summary>
    Public Class CLMKernel
        Private ReadOnly m_objects As New Dictionary(Of String, Object)
        Private m_pageobjectname As String = ""

        ''' <summary>
        ''' Adds obj under name; a page added this way becomes the current page.
        ''' </summary>
        Public Sub AddObject(ByVal name As String, ByVal obj As Object)
            m_objects(name) = obj
            If TypeOf obj Is LMHypPageWRP9.CLMPage Then m_pageobjectname = name
        End Sub

        Public Function GetObjectFromName(ByVal name As String, ByRef obj As Object) As Boolean
            Return m_objects.TryGetValue(name, obj)
        End Function

        Public Function GetPageObjectName() As String
            Return m_pageobjectname
        End Function
    End Class

    ''' <summary>
    ''' The editor's wrapper of one object on a page.
    ''' </summary>
    Public Class CLMObject
        Private ReadOnly m_kernel As CLMKernel
        Public objectname As String
        Public DelayApp As Double

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String)
            m_kernel = kernel
            objectname = name
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub
    End Class

End Namespace

Namespace LMHypPageWRP9

    ''' <summary>
    ''' The editor's page: WebResLang is the page's language code.
    ''' </summary>
    Public Class CLMPage
        Public WebResLang As String
    End Class

End Namespace
