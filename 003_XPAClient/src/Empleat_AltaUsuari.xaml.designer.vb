'''<summary>
'''Empleat_AltaUsuari
'''</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Empleat_AltaUsuari
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    '''<summary>
    '''TBNom Name field
    '''</summary>
    Friend WithEvents TBNom As System.Windows.Controls.TextBox
    
    '''<summary>
    '''TBCognom1 Name field
    '''</summary>
    Friend WithEvents TBCognom1 As System.Windows.Controls.TextBox
    
    '''<summary>
    '''TBCognom2 Name field
    '''</summary>
    Friend WithEvents TBCognom2 As System.Windows.Controls.TextBox
    
    '''<summary>
    '''LData Name field
    '''</summary>
    Friend WithEvents LData As System.Windows.Controls.Label
    
    '''<summary>
    '''TBHab Name field
    '''</summary>
    Friend WithEvents TBHab As System.Windows.Controls.TextBox
    
    '''<summary>
    '''Label1 Name field
    '''</summary>
    Friend WithEvents Label1 As System.Windows.Controls.Label
    
    '''<summary>
    '''TB_idUsuari Name field
    '''</summary>
    Friend WithEvents TB_idUsuari As System.Windows.Controls.TextBox
    
    '''<summary>
    '''Label2 Name field
    '''</summary>
    Friend WithEvents Label2 As System.Windows.Controls.Label
    
    '''<summary>
    '''Label3 Name field
    '''</summary>
    Friend WithEvents Label3 As System.Windows.Controls.Label
    
    '''<summary>
    '''Label4 Name field
    '''</summary>
    Friend WithEvents Label4 As System.Windows.Controls.Label
    
    '''<summary>
    '''Label5 Name field
    '''</summary>
    Friend WithEvents Label5 As System.Windows.Controls.Label
    
    '''<summary>
    '''TBPass Name field
    '''</summary>
    Friend WithEvents TBPass As System.Windows.Controls.TextBox
    
    '''<summary>
    '''Label6 Name field
    '''</summary>
    Friend WithEvents Label6 As System.Windows.Controls.Label
    
    '''<summary>
    '''CheckBox1 Name field
    '''</summary>
    Friend WithEvents CheckBox1 As System.Windows.Controls.CheckBox
    
    '''<summary>
    '''Label7 Name field
    '''</summary>
    Friend WithEvents Label7 As System.Windows.Controls.Label
    
    '''<summary>
    '''BActual Name field
    '''</summary>
    Friend WithEvents BActual As System.Windows.Controls.Button
    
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
        Dim resourceLocater As System.Uri = New System.Uri("/XPAClient;component/empleat_altausuari.xaml", System.UriKind.Relative)
        
        Call System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.TBNom = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 2) Then
            Me.TBCognom1 = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 3) Then
            Me.TBCognom2 = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 4) Then
            Me.LData = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 5) Then
            Me.TBHab = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 6) Then
            Me.Label1 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 7) Then
            Me.TB_idUsuari = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 8) Then
            Me.Label2 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 9) Then
            Me.Label3 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 10) Then
            Me.Label4 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 11) Then
            Me.Label5 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 12) Then
            Me.TBPass = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 13) Then
            Me.Label6 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 14) Then
            Me.CheckBox1 = CType(target,System.Windows.Controls.CheckBox)
            Return
        End If
        If (connectionId = 15) Then
            Me.Label7 = CType(target,System.Windows.Controls.Label)
            Return
        End If
        If (connectionId = 16) Then
            Me.BActual = CType(target,System.Windows.Controls.Button)
            Return
        End If
        If (connectionId = 17) Then
            Me.BCancel = CType(target,System.Windows.Controls.Button)
            Return
        End If
        Me._contentLoaded = True
    End Sub
End Class
