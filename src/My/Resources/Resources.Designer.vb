Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("dd.Sinc.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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

        Friend ReadOnly Property AddCoinGroup() As String
            Get
                Return ResourceManager.GetString("AddCoinGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddCompany() As String
            Get
                Return ResourceManager.GetString("AddCompany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddJobDescription() As String
            Get
                Return ResourceManager.GetString("AddJobDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddLanguage() As String
            Get
                Return ResourceManager.GetString("AddLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddPayField() As String
            Get
                Return ResourceManager.GetString("AddPayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddSetting() As String
            Get
                Return ResourceManager.GetString("AddSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddWorker() As String
            Get
                Return ResourceManager.GetString("AddWorker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddWorkerGroup() As String
            Get
                Return ResourceManager.GetString("AddWorkerGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddWorkerPayField() As String
            Get
                Return ResourceManager.GetString("AddWorkerPayField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property csv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("csv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DeleteCoinGroup() As String
            Get
                Return ResourceManager.GetString("DeleteCoinGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteCompany() As String
            Get
                Return ResourceManager.GetString("DeleteCompany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteJobDescription() As String
            Get
                Return ResourceManager.GetString("DeleteJobDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteLanguage() As String
            Get
                Return ResourceManager.GetString("DeleteLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeletePayField() As String
            Get
                Return ResourceManager.GetString("DeletePayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteSetting() As String
            Get
                Return ResourceManager.GetString("DeleteSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteWorker() As String
            Get
                Return ResourceManager.GetString("DeleteWorker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteWorkerGroup() As String
            Get
                Return ResourceManager.GetString("DeleteWorkerGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteWorkerPayField() As String
            Get
                Return ResourceManager.GetString("DeleteWorkerPayField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindFolder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FindFolder", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GetCoinGroup() As String
            Get
                Return ResourceManager.GetString("GetCoinGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetCompany() As String
            Get
                Return ResourceManager.GetString("GetCompany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetJobDescription() As String
            Get
                Return ResourceManager.GetString("GetJobDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetLanguage() As String
            Get
                Return ResourceManager.GetString("GetLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetPayField() As String
            Get
                Return ResourceManager.GetString("GetPayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetSetting() As String
            Get
                Return ResourceManager.GetString("GetSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetWorker() As String
            Get
                Return ResourceManager.GetString("GetWorker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetWorkerGroup() As String
            Get
                Return ResourceManager.GetString("GetWorkerGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GetWorkerPayField() As String
            Get
                Return ResourceManager.GetString("GetWorkerPayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListCoinGroup() As String
            Get
                Return ResourceManager.GetString("ListCoinGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListCompany() As String
            Get
                Return ResourceManager.GetString("ListCompany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListJobDescription() As String
            Get
                Return ResourceManager.GetString("ListJobDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListLanguage() As String
            Get
                Return ResourceManager.GetString("ListLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListPayField() As String
            Get
                Return ResourceManager.GetString("ListPayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListSetting() As String
            Get
                Return ResourceManager.GetString("ListSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListWorker() As String
            Get
                Return ResourceManager.GetString("ListWorker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListWorkerGroup() As String
            Get
                Return ResourceManager.GetString("ListWorkerGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ListWorkerPayField() As String
            Get
                Return ResourceManager.GetString("ListWorkerPayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateCoinGroup() As String
            Get
                Return ResourceManager.GetString("UpdateCoinGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateCompany() As String
            Get
                Return ResourceManager.GetString("UpdateCompany", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateJobDescription() As String
            Get
                Return ResourceManager.GetString("UpdateJobDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateLanguage() As String
            Get
                Return ResourceManager.GetString("UpdateLanguage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdatePayField() As String
            Get
                Return ResourceManager.GetString("UpdatePayField", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateSetting() As String
            Get
                Return ResourceManager.GetString("UpdateSetting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateWorker() As String
            Get
                Return ResourceManager.GetString("UpdateWorker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateWorkerGroup() As String
            Get
                Return ResourceManager.GetString("UpdateWorkerGroup", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateWorkerPayField() As String
            Get
                Return ResourceManager.GetString("UpdateWorkerPayField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property xml() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xml", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
