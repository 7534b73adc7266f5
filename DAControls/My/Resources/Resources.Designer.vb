Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DA.Controls.Resources", GetType(Resources).Assembly)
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
        
        '''<summary>
        '''  Looks up a localized string similar to Immagini (*.png)| *.jpg|Tutti i files(*.*)|*.*.
        '''</summary>
        Friend ReadOnly Property G_rbLogoClickLogoFilter() As String
            Get
                Return ResourceManager.GetString("G_rbLogoClickLogoFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Selezionare un logo da stampare..
        '''</summary>
        Friend ReadOnly Property G_rbLogoClickMsgBox() As String
            Get
                Return ResourceManager.GetString("G_rbLogoClickMsgBox", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Toglie il grafico selezionato.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipClear() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipClear", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Imposta il logo del Report.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipLogo() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipLogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Imposta il valore di fondo scala MASSIMO.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipMAX() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipMAX", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Imposta il valore di fondo scala MINIMO.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipMIN() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipMIN", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aggiunge o modifica le note.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipNote() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Stampa.
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipPrint() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipPrint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Premere per selezionare il grafico..
        '''</summary>
        Friend ReadOnly Property G_ttMainSetToolTipSet() As String
            Get
                Return ResourceManager.GetString("G_ttMainSetToolTipSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dati insufficienti per poter generare il grafico..
        '''</summary>
        Friend ReadOnly Property G_ugGraphicEmptyMessage() As String
            Get
                Return ResourceManager.GetString("G_ugGraphicEmptyMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property maximize2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("maximize2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property minimize2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("minimize2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
