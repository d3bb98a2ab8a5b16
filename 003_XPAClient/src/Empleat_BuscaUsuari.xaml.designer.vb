'''<summary>
'''Empleat_BuscaUsuari
'''</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Empleat_BuscaUsuari
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    '''<summary>
    '''TB_dni Name field
    '''</summary>
    Friend WithEvents TB_dni As System.Windows.Controls.TextBox
    
    '''<summary>
    '''Label1 Name field
    '''</summary>
    Friend WithEvents Label1 As System.Windows.Controls.Label
    
    '''<summary>
    '''BAlta Name field
    '''</summary>
    Friend WithEvents BAlta As System.Windows.Controls.Button
    
    '''<summary>
    '''BBaixa Name field
    '''</summary>
    Friend WithEvents BBaixa As System.Windows.Controls.Button
    
    '''<summary>
    '''BMod Name field
    '''</summary>
    Friend WithEvents BMod As System.Windows.Controls.Button
    
    '''<summary>
    '''BCancel Name field
    '''</summary>
    Friend WithEvents BCancel As System.Windows.Controls.Button
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/XPAClient;component/empleat_buscausuari.xaml", System.UriKind.Relative)
        
        Call System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.TB_dni = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 2) Then
            Me.Label1 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 3) Then
            Me.BAlta = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 4) Then
            Me.BBaixa = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 5) Then
            Me.BMod = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 6) Then
            Me.BCancel = CType(target,System.Windows.Controls.Button)
            Return
        End If
        Me._contentLoaded = True
    End Sub
End Class
