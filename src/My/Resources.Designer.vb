Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Button.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  System.IO.MemoryStream に類似した 型 System.IO.UnmanagedMemoryStream のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Se1() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Se1")
            End Get
        End Property
        
        Friend ReadOnly Property Se2() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Se2")
            End Get
        End Property
        
        Friend ReadOnly Property Se3() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Se3")
            End Get
        End Property
        
        Friend ReadOnly Property Se4() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Se4")
            End Get
        End Property
    End Module
End Namespace
