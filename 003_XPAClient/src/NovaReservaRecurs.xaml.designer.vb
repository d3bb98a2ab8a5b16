Option Strict Off
Option Explicit On

Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Markup
Imports System.Windows.Media.Animation
Imports AC.AvalonControlsLibrary.Controls


'''<summary>
'''NovaReservaRecurs
'''</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()>  _
Partial Public Class NovaReservaRecurs
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents Window1 As XPAClient.NovaReservaRecurs
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents _tbData As System.Windows.Controls.TextBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents _timePicker As AC.AvalonControlsLibrary.Controls.TimePicker
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents _cbRecursos As System.Windows.Controls.ComboBox
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents _cancelar As System.Windows.Controls.Button
    
    <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1823:AvoidUnusedPrivateFields")>  _
    Friend WithEvents _reservar As System.Windows.Controls.Button
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        Dim resourceLocater As System.Uri = New System.Uri("/XPAClient;component/novareservarecurs.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub
    
    '''<summary>
    '''Connect
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity"),  _
     System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>  _
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        If (connectionId = 1) Then
            Me.Window1 = CType(target,XPAClient.NovaReservaRecurs)
            Return
        End If
        If (connectionId = 2) Then
            Me._tbData = CType(target,System.Windows.Controls.TextBox)
            Return
        End If
        If (connectionId = 3) Then
            Me._timePicker = CType(target,AC.AvalonControlsLibrary.Controls.TimePicker)
            Return
        End If
        If (connectionId = 4) Then
            Me._cbRecursos = CType(target,System.Windows.Controls.ComboBox)
            Return
        End If
        If (connectionId = 5) Then
            Me._cancelar = CType(target,System.Windows.Controls.Button)
            AddHandler Me._cancelar.Click, New System.Windows.RoutedEventHandler(AddressOf Me._cancelar_Click)
            Return
        End If
        If (connectionId = 6) Then
            Me._reservar = CType(target,System.Windows.Controls.Button)
            AddHandler Me._reservar.Click, New System.Windows.RoutedEventHandler(AddressOf Me._reservar_Click)
            Return
        End If
        Me._contentLoaded = true
    End Sub
End Class
