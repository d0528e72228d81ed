/*
 * Holds one IMongoDbApplicationInfo set after construction; IsValidInfo stays false while it is
 * unset or invalid.
 */
namespace ALTEVO.Core.Persistence.MongoDb
{
    public class MongoDbApplicationInfoHolder
    {
        public bool IsValidInfo => Info != null && Info.IsValid; 
        
        public IMongoDbApplicationInfo Info
        {
            get;
            private set;
        }

        public void SetInfo(IMongoDbApplicationInfo info)
        {
            Info = info;
        }
    }
}
