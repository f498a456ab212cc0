Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Класс ресурса со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("s0001.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _2_S1() As String
            Get
                Return ResourceManager.GetString("_2_S1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S2() As String
            Get
                Return ResourceManager.GetString("_2_S2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S3() As String
            Get
                Return ResourceManager.GetString("_2_S3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S4() As String
            Get
                Return ResourceManager.GetString("_2_S4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S5() As String
            Get
                Return ResourceManager.GetString("_2_S5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S6() As String
            Get
                Return ResourceManager.GetString("_2_S6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S7() As String
            Get
                Return ResourceManager.GetString("_2_S7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _2_S8() As String
            Get
                Return ResourceManager.GetString("_2_S8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _3_S1() As String
            Get
                Return ResourceManager.GetString("_3_S1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _3_S2() As String
            Get
                Return ResourceManager.GetString("_3_S2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _3_S3() As String
            Get
                Return ResourceManager.GetString("_3_S3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property _3_S4() As String
            Get
                Return ResourceManager.GetString("_3_S4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Correct_courses() As String
            Get
                Return ResourceManager.GetString("Correct_courses", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S1() As String
            Get
                Return ResourceManager.GetString("S1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S2() As String
            Get
                Return ResourceManager.GetString("S2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S3() As String
            Get
                Return ResourceManager.GetString("S3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S4() As String
            Get
                Return ResourceManager.GetString("S4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S5() As String
            Get
                Return ResourceManager.GetString("S5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S6() As String
            Get
                Return ResourceManager.GetString("S6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S7() As String
            Get
                Return ResourceManager.GetString("S7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property S8() As String
            Get
                Return ResourceManager.GetString("S8", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
