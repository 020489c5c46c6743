' Stand-in for the Office core library (Microsoft.Office.Core): the ribbon interfaces the host
' uses to talk to an add-in's ribbon, language settings and the enums the add-ins name.
Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ribbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(controlID As String)
        Sub ActivateTab(controlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
        ReadOnly Property Context As Object
    End Interface

    Public Enum MsoAppLanguageID
        msoLanguageIDInstall = 1
        msoLanguageIDUI = 2
        msoLanguageIDHelp = 3
    End Enum

    Public Class LanguageSettings
        Private ReadOnly _ids As New Dictionary(Of MsoAppLanguageID, Integer)

        Public Sub New(uiLanguage As Integer)
            _ids(MsoAppLanguageID.msoLanguageIDUI) = uiLanguage
            _ids(MsoAppLanguageID.msoLanguageIDInstall) = uiLanguage
            _ids(MsoAppLanguageID.msoLanguageIDHelp) = uiLanguage
        End Sub

        Default Public ReadOnly Property LanguageID(id As MsoAppLanguageID) As Integer
            Get
                Return _ids(id)
            End Get
        End Property
    End Class

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateToggle = -3
        msoTriStateMixed = -2
    End Enum

End Namespace
