/*
 * Holds strings describing one file entry: Filename, Size, CreationTime and LasFetch.
 */
namespace DORVOLIO.Models.Base
{
    public class DirsResponse
    {
        public string Filename { get; set; }

        public string Size { get; set; }

        public string CreationTime { get; set; }

        public string LasFetch { get; set; }
	}
}
