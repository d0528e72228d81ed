namespace SYTANIA.NEO.CL.Morpheus.Core.Resources
{
    using System;


    /// <summary>
    ///    Uma classe de recurso fortemente tipada para pesquisar cadeias de caracteres localizadas etc.
    /// </summary>
    // Esta classe foi gerada automaticamente pela classe StronglyTypedResourceBuilder
    // através de uma ferramenta como ResGen ou Visual Studio.
    // Para adicionar ou remover um membro, edite o arquivo .ResX e execute ResGen novamente,
    // ou reconstrua o projeto do VS.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Messages
    {

        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Messages()
        {
        }

        /// <summary>
        ///    Retorna a instância de ResourceManager armazenada em cache usada por essa classe.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if ((resourceMan == null))
                {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("SYTANIA.NEO.CL.Morpheus.Core.Resources.Messages", typeof(Messages).Assembly);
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
        public static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Command {Command},  complete in {time} / {formated}. Command id {commandId}.
        /// </summary>
        public static string CommandCompletedTime
        {
            get
            {
                return ResourceManager.GetString("CommandCompletedTime", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Command {Command}, id {commandId} execution began..
        /// </summary>
        public static string CommandExecuted
        {
            get
            {
                return ResourceManager.GetString("CommandExecuted", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Command {Command}, executed in {time} / {formated}. Command id {commandId}..
        /// </summary>
        public static string CommandReturnedValueTime
        {
            get
            {
                return ResourceManager.GetString("CommandReturnedValueTime", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Get request.
        /// </summary>
        public static string GetData
        {
            get
            {
                return ResourceManager.GetString("GetData", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Id {value} not found..
        /// </summary>
        public static string IdNotFound
        {
            get
            {
                return ResourceManager.GetString("IdNotFound", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Value for the &apos;{PropertyName}&apos; property has equal or values in the menu &apos;{MenuValue}&apos; or field &apos;{MenuName}&apos; does not exist..
        /// </summary>
        public static string InvalidOrMissingProperty
        {
            get
            {
                return ResourceManager.GetString("InvalidOrMissingProperty", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a  End Method [{method}].
        /// </summary>
        public static string LogEndMethod
        {
            get
            {
                return ResourceManager.GetString("LogEndMethod", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Start Method [{method}]..
        /// </summary>
        public static string LogStartMethod
        {
            get
            {
                return ResourceManager.GetString("LogStartMethod", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Item of type {Type} withd code = &apos;{Code}&apos; was not found..
        /// </summary>
        public static string LookupEntityCodeNotFound
        {
            get
            {
                return ResourceManager.GetString("LookupEntityCodeNotFound", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Path request.
        /// </summary>
        public static string PatchData
        {
            get
            {
                return ResourceManager.GetString("PatchData", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Post Data request.
        /// </summary>
        public static string PostData
        {
            get
            {
                return ResourceManager.GetString("PostData", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Query {Query}, executed in {time} / {formated}. Query id {queryId}..
        /// </summary>
        public static string QueryCompletedTime
        {
            get
            {
                return ResourceManager.GetString("QueryCompletedTime", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Query {Query}, id {queryId} execution began..
        /// </summary>
        public static string QueryExecuted
        {
            get
            {
                return ResourceManager.GetString("QueryExecuted", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Query {Query}, executed in {time} / {formated}. Query id {queryId}..
        /// </summary>
        public static string QueryReturnedValueTime
        {
            get
            {
                return ResourceManager.GetString("QueryReturnedValueTime", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Object is null.
        /// </summary>
        public static string ServiceClientHelperException
        {
            get
            {
                return ResourceManager.GetString("ServiceClientHelperException", resourceCulture);
            }
        }

        /// <summary>
        ///    Procura uma cadeia de caracteres localizada semelhante a Operation not allowed for user &apos;{User}&apos;..
        /// </summary>
        public static string ValidationPermissionException
        {
            get
            {
                return ResourceManager.GetString("ValidationPermissionException", resourceCulture);
            }
        }
    }
}
