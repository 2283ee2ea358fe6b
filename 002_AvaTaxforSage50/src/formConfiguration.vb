' Configuration window's designer-side declarations: its WithEvents controls, private Boolean
' flags that start False except Loading, which starts True, a constructor that builds the
' controls, and disposal of the component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class formConfiguration
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class bind event handlers to
    ''' these controls.
    ''' </summary>
    Friend WithEvents Conn_Security_RadioButton_ByAccountAndKey As System.Windows.Forms.RadioButton
    Friend WithEvents Label_Status_1 As System.Windows.Forms.Label
    Friend WithEvents Label_Status_2 As System.Windows.Forms.Label
    Friend WithEvents Label_Status_3 As System.Windows.Forms.Label
    Friend WithEvents btnShowEventLog As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Options_Button_ShowEventLog As System.Windows.Forms.Button
    Friend WithEvents Options_CheckBox_EnableLogging As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Options_CheckBox_AlwaysVerifyAddress As System.Windows.Forms.CheckBox

    Private isConnectionSuccess As Boolean = False
    Private TaxCodesTabLoaded As Boolean = False
    Private CustomerTabLoaded As Boolean = False
    Private RequestTimeoutChanged As Boolean = False
    Dim ConfigFileIsStale As Boolean = False

#Region "Define Module Level Variables"

    ''' <summary>
    ''' A class-level Dim is Private, like the flags above.
    ''' </summary>
    Dim Loading As Boolean = True

#End Region

#Region "Configuration Form Constructor"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call, not from
            ' finalization, and only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally ensures the base form still disposes even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
