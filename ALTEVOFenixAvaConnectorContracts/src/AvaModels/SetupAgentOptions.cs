/*
 * Lists consumers, each with a source id and model ids. The consumer list starts empty, while
 * ModelIds stays null until set.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class SetupAgentOptions
    {
        public List<ConsumerOptions> ConsumerOptions { get; set; } = new List<ConsumerOptions>();
    }
    public class ConsumerOptions
    {
        public string SourceId { get; set; }
        public List<string> ModelIds { get; set; }
    }
}
