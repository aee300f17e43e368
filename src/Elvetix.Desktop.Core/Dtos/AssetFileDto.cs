/*
 * Describes one attached file by numeric id, GUID string and name.
 */
namespace Elvetix.Desktop.Core.Dtos
{
    public class AssetFileDto
    {
        public int Id { get; set; }

        public string FileGuid { get; set; }

        public string Name { get; set; }
    }
}
