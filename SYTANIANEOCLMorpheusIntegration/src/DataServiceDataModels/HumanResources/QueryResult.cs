/*
 * Declares the result shapes for employee detail and employee status queries. Each type carries
 * its own fixed data integration model id, which identifies which model a record belongs to when
 * it is fetched.
 */
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Contracts.Queries;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.HumanResources;

/*****************************************************/
/*           HumanResources.EmployeeDetail           */
/*****************************************************/
public class EmployeeDetailQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("f2511f7d-1a54-4a39-8e34-625c51397bbd");
    
    public string? EmployeeCode { get; set; }
    
    /// <summary>
    /// Uses the status result type declared below, so a detail result can carry the employee's
    /// status inline.
    /// </summary>
    public EmployeeStatusQueryResult? EmployeeStatus { get; set; }
}

/*****************************************************/
/*           HumanResources.EmployeeStatus           */
/*****************************************************/
public class EmployeeStatusQueryResult : DataServiceQueryExtendedResult
{
    public static Guid DataIntegrationModelId = new Guid("571d6b73-9936-443a-abc4-4a832a323c20");
    
    public string? Code { get; set; }
    
    public LocalizedValue<string>? Description { get; set; }
    
    public LocalizedValue<string>? Name { get; set; }
}
