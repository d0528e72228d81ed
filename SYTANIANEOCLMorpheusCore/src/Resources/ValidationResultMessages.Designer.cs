namespace SYTANIA.NEO.CL.Morpheus.Core.Resources {
    /// <summary>
    ///    Uma classe de recurso fortemente tipado para pesquisar cadeias de caracteres localizadas etc.
    /// </summary>
    // Esta classe foi gerada automaticamente pela classe StronglyTypedResourceBuilder
    // através de uma ferramenta como ResGen ou Visual Studio.
    // Para adicionar ou remover um membro, edite o arquivo .ResX e execute ResGen novamente,
    // ou reconstrua o projeto do VS.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class ValidationResultMessages {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;

        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal ValidationResultMessages() {
        }

        /// <summary>
        ///    Retorna a instância de ResourceManager armazenada em cache usada por essa classe.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager(
                            "SYTANIA.NEO.CL.Morpheus.Core.Resources.ValidationResultMessages",
                            typeof(ValidationResultMessages).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        /// <summary>
        ///    Substitui a propriedade CurrentUICulture do thread atual para todas as
        ///    pesquisas de recursos que usam essa classe de recurso fortemente tipado.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Any entry of {className} must not be empty or value for {PropertyName} is missing..
        /// </summary>
        public static string EmptyOrMissingProperty {
            get {
                return ResourceManager.GetString("EmptyOrMissingProperty", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Operation not valid or value {value} does not represent a valid '{propertyName}'..
        /// </summary>
        public static string InvalidOrMissingId {
            get {
                return ResourceManager.GetString("InvalidOrMissingId", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a {className} model cannot be created. Please check the input..
        /// </summary>
        public static string ObjectCantCreate {
            get {
                return ResourceManager.GetString("ObjectCantCreate", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a {className} model has {relatedClassName} and cannot be deleted..
        /// </summary>
        public static string ObjectCantDelete {
            get {
                return ResourceManager.GetString("ObjectCantDelete", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a 
        ///   {className} is used in {propertyName} and cannot be deleted..
        /// </summary>
        public static string ObjectIsUseInObject {
            get {
                return ResourceManager.GetString("ObjectIsUseInObject", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a {className} is null..
        /// </summary>
        public static string ObjectNotExists {
            get {
                return ResourceManager.GetString("ObjectNotExists", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Unrecognized type {type}..
        /// </summary>
        public static string UnrecognizedType {
            get {
                return ResourceManager.GetString("UnrecognizedType", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a User not allowed for the {Method} method of {className} candidate.
        /// </summary>
        public static string UserNotAllowed {
            get {
                return ResourceManager.GetString("UserNotAllowed", resourceCulture);
            }
        }
    }
}
