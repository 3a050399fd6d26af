Imports ASNA.VisualRPG.Runtime

Namespace TelsaLia

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.11.0.0")>  _
    Friend NotInheritable Class Settings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        #Region "Code from Property Group: Field Declarations"

        <IndicatorType(), DimArrayType(New Integer() {100})>  _
        Protected _IN As Char()

        <IndicatorType()>  _
        Protected _LR As Char

        <IndicatorType()>  _
        Protected _RT As Char

        Private Shared defaultInstance As Settings

        Public Sub New()
            MyBase.New
            _LR = "0"c
            _RT = "0"c
            _IN = New Char(99) {}
            Dim I As Integer = 0
            Do While (I < 100)
                _IN(I) = "0"c
                I = (I + 1)
            Loop
        End Sub

        Public Shared ReadOnly Property [Default]() As Settings
            Get
                Return defaultInstance
            End Get
        End Property

        Private Shared Sub setupProperties()
            defaultInstance = TryCast(Global.System.Configuration.SettingsBase.Synchronized(New Settings()), Settings)
        End Sub

        Shared Sub New()
            setupProperties()
        End Sub

        '----- End of Code from Property Group: Field Declarations
        #End Region

    End Class
End Namespace
