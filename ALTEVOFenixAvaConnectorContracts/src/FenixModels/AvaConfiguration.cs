/*
 * Persists a settings object in one table row by storing it as Base64-encoded UTF-8 JSON in a text
 * column, and exposes it as a typed model that tracks its own changes. ConfigurationModel decodes
 * the column on first read, caches the result and subscribes to the model's ConfigurationChanged
 * event. Every property setter on AvaConfigurationModel raises that event, and the handler
 * re-encodes the whole model back into Configuration. Saving the entity therefore keeps edits made
 * through the model without an explicit copy step.
 */
using Newtonsoft.Json;
using System;
using System.Text;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("ava_configuration", Schema = "fenix")]
    public class AvaConfiguration
    {

        /// <summary>
        /// Cache for the decoded model. Once it is filled, later direct writes to Configuration are
        /// not read back into it.
        /// </summary>
        private AvaConfigurationModel _configurationModel;


        [Key, Column("id", TypeName = "int")]
	    public int Id { get; set; }

        [Column("konfigurace", TypeName = "varchar(max)")]
        public string? Configuration { get; set; }

        [NotMapped]
        public AvaConfigurationModel ConfigurationModel
        {
            get
            {

                if (this._configurationModel == null)
                {
                    // An empty or null column yields a default model with null strings and
                    // HttpTimeout 0. Otherwise the text is Base64-decoded, read as UTF-8 and
                    // deserialized. Setters that run during deserialization raise the event before
                    // any handler is attached, so Configuration is not rewritten while it is being
                    // read.
                    if (string.IsNullOrEmpty(this.Configuration)) this._configurationModel = new AvaConfigurationModel();
                    else this._configurationModel = JsonConvert.DeserializeObject<AvaConfigurationModel>(Encoding.UTF8.GetString(Convert.FromBase64String(this.Configuration)));
                    this._configurationModel.ConfigurationChanged += OnConfigurationChanged;
                }
                return this._configurationModel;

            }
            set
            {
                this._configurationModel = value;
                this._configurationModel.ConfigurationChanged += OnConfigurationChanged;
                // Reverses the getter's decoding. For example, the JSON text {} becomes the bytes
                // 7B 7D and then the Base64 string e30=.
                this.Configuration = Convert.ToBase64String(Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(value)));
            }

        }

        private void OnConfigurationChanged (Object? sender, EventArgs e)
        {
            this.Configuration = Convert.ToBase64String(Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(this.ConfigurationModel)));
        }

    }


    public class AvaConfigurationModel
    {
        private string? _agentBaseUrl = null;
        private string? _tenantId = null;
        private string? _clientId = null;
        private string? _clientSecret = null;
        private string? _avaBaseUrl = null;
        private int _httpTimeout;
 
        public event EventHandler ConfigurationChanged;

        public string? AgentBaseUrl 
        { 
            get => _agentBaseUrl; 
            set
            {
                _agentBaseUrl = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }
        public string? TenantId 
        { 
            get => _tenantId;
            set
            {
                _tenantId = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }
        public string? ClientId { get => _clientId;
            set
            {
                _clientId = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }
        public string? ClientSecret { get => _clientSecret;
            set
            {
                _clientSecret = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }
        public string? AvaBaseUrl { get => _avaBaseUrl;
            set
            {
                _avaBaseUrl = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }
        public int HttpTimeout { get => _httpTimeout;
            set
            {
                _httpTimeout = value;
                ConfigurationChanged?.Invoke(this, EventArgs.Empty);
            }        
        }        
    }
}
