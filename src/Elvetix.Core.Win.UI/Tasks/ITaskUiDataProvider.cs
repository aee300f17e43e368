/*
 * Contract returning a DataSet for a profile id and query string.
 */
using System.Data;
using Elvetix.Core.Tasks;

namespace Elvetix.Core.Win.UI.Tasks
{
    public interface ITaskUiDataProvider
    {
        DataSet GetQueryColumnNames(int profileId, string query);
    }
}
