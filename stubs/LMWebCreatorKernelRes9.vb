' Stand-in for the website editor that loads this object: the base of the classes that its property
' grid shows.
Namespace LMWebCreatorKernelRes9

    ''' <summary>
    ''' A link that an object opens.
    ''' </summary>
    Public Class CLink
    End Class

    ''' <summary>
    ''' Base of an object's property class, with the properties that every object has.
    ''' </summary>
    Public Class ClassBasePropertiesObject
        Protected m_objectbase As LMHypKernelWrp9.CLMObject
        Public Property Link As New CLink
        Public Property ToolTip As String = ""
        Public Property RollOver As String = ""
        Public Property Event_Action As String = ""

        Public Sub SetObjectBase(ByVal objet As LMHypKernelWrp9.CLMObject)
            m_objectbase = objet
        End Sub
    End Class

End Namespace
