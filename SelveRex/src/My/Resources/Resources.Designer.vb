Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SelveRex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AztecSuperTip() As String
            Get
                Return ResourceManager.GetString("AztecSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeToBarcoeSuperTip() As String
            Get
                Return ResourceManager.GetString("ChangeToBarcoeSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CodabarSuperTip() As String
            Get
                Return ResourceManager.GetString("CodabarSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Code128HRSuperTip() As String
            Get
                Return ResourceManager.GetString("Code128HRSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Code128SuperTip() As String
            Get
                Return ResourceManager.GetString("Code128SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Code39Mod43SuperTip() As String
            Get
                Return ResourceManager.GetString("Code39Mod43SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Code39SuperTip() As String
            Get
                Return ResourceManager.GetString("Code39SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Code93SuperTip() As String
            Get
                Return ResourceManager.GetString("Code93SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarExpandedSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarExpandedSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarExpStackedSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarExpStackedSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarLimitedSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarLimitedSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarOmniSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarOmniSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarStackedSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarStackedSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataBarSuperTip() As String
            Get
                Return ResourceManager.GetString("DataBarSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataMatrix256SuperTip() As String
            Get
                Return ResourceManager.GetString("DataMatrix256SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataMatrixASCIISuperTip() As String
            Get
                Return ResourceManager.GetString("DataMatrixASCIISuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataMatrixC40SuperTip() As String
            Get
                Return ResourceManager.GetString("DataMatrixC40SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DataMatrixTextSuperTip() As String
            Get
                Return ResourceManager.GetString("DataMatrixTextSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EAN13SuperTip() As String
            Get
                Return ResourceManager.GetString("EAN13SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EAN8SuperTip() As String
            Get
                Return ResourceManager.GetString("EAN8SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property I2of5Mod10SuperTip() As String
            Get
                Return ResourceManager.GetString("I2of5Mod10SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property I2of5SuperTip() As String
            Get
                Return ResourceManager.GetString("I2of5SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IMBSuperTip() As String
            Get
                Return ResourceManager.GetString("IMBSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MaxicodeM2SuperTip() As String
            Get
                Return ResourceManager.GetString("MaxicodeM2SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MaxicodeM3SuperTip() As String
            Get
                Return ResourceManager.GetString("MaxicodeM3SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MaxicodeM4SuperTip() As String
            Get
                Return ResourceManager.GetString("MaxicodeM4SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MSISuperTip() As String
            Get
                Return ResourceManager.GetString("MSISuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDF417SuperTip() As String
            Get
                Return ResourceManager.GetString("PDF417SuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PlanetSuperTip() As String
            Get
                Return ResourceManager.GetString("PlanetSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PostnetSuperTip() As String
            Get
                Return ResourceManager.GetString("PostnetSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property QRCodeSuperTip() As String
            Get
                Return ResourceManager.GetString("QRCodeSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SymbologySuperTip() As String
            Get
                Return ResourceManager.GetString("SymbologySuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UPCaSuperTip() As String
            Get
                Return ResourceManager.GetString("UPCaSuperTip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UPCeSuperTip() As String
            Get
                Return ResourceManager.GetString("UPCeSuperTip", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
