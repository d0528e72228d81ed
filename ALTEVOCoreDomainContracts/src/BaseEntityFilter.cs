/*
 * Holds four flags in two pairs, release and deletion, that choose what to include; the
 * constructor and Default both admit released, undeleted items, while Any admits all four.
 */
namespace ALTEVO.Core.Domain.Contracts;

public class BaseEntityFilter
{
    public BaseEntityFilter()
    {
        Released = true;
        Unreleased = false;
        Deleted = false;
        Undeleted = true;
    }

    public static BaseEntityFilter Any => new()
    {
        Released = true,
        Unreleased = true,
        Deleted = true,
        Undeleted = true
    };
    
    public static BaseEntityFilter Default => new()
    {
        Released = true,
        Unreleased = false,
        Deleted = false,
        Undeleted = true
    };

    public bool IsAnything()
    {
        return Released && Unreleased && Deleted && Undeleted;
    }

    public bool IsNothing()
    {
        // True when either pair has both flags off: for example, Released=false and
        // Unreleased=false matches nothing whatever the deletion flags say.
        return (!(Released || Unreleased)) || (!Deleted && !Undeleted);
    }
    
    public bool Released { get; set; }
    public bool Unreleased { get; set; }
    public bool Deleted { get; set; }
    public bool Undeleted { get; set; }
}
