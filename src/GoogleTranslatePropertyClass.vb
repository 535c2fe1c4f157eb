' Exposes the Google Translate object to the editor's property grid. The constructor hands the
' kernel object to the base class and keeps the managing object. Four inherited properties are
' re-declared as read-only and marked Browsable(False), so a grid that reflects on this type does
' not show them. Their getters still return the base values.
Imports System.ComponentModel
Imports System.Drawing.Design
''' <summary>
''' Class de properties
''' </summary>
Public Class GoogleTranslatePropertyClass
    Inherits LMWebCreatorKernelRes9.ClassBasePropertiesObject


    Dim m_googletrans As OBJGoogleTranslate = Nothing
    Sub New(ByVal objet As LMHypKernelWrp9.CLMObject, ByVal manobjet As KernelManageObject.CLMManageObject)
        MyBase.SetObjectBase(objet)
        ' The parameter is typed as the base manage class, but the field is OBJGoogleTranslate, so
        ' the assignment converts implicitly at run time and expects that concrete type.
        m_googletrans = manobjet
    End Sub

    '----------------------------- Properties --------------------------------
    'Les à supprimer de la class de base
    <Browsable(False)> Public Shadows ReadOnly Property Link() As LMWebCreatorKernelRes9.CLink
        Get
            Return MyBase.Link()
        End Get

    End Property

    <Browsable(False)> Public Shadows ReadOnly Property [ToolTip]() As String
        Get
            Return MyBase.ToolTip
        End Get

    End Property
    <Browsable(False)> Public Shadows ReadOnly Property RollOver() As String
        Get
            Return MyBase.RollOver
        End Get

    End Property

    <Browsable(False)> Public Shadows ReadOnly Property Event_Action() As String
        Get
            Return MyBase.Event_Action
        End Get
    End Property

End Class
