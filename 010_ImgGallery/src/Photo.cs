/*
 * Holds one picture's name with its gallery, root and thumbnail folder names, and joins them with
 * backslashes into relative paths to the picture and its thumbnail; Gallery.getThumbs builds one
 * per preview JPEG.
 */
using System;

namespace ImgGallery
{
    public class Photo
    {
        private const String folderSeperator = "\\";
        private String _PhotoImage;
        private String _Dir;
        private String _rootFolderName;
        private String _ThumbFolderName;
        private String _gallery;

        public Photo(String PhotoImage, String Gallery, String RootFolderName, String ThumbsFolderName)
        {
            this._ThumbFolderName = ThumbsFolderName;
            this._PhotoImage = PhotoImage;
            this._Dir = RootFolderName;
            this._rootFolderName = RootFolderName;
            this._gallery = Gallery;
        }

        public String PhotoThumb
        {

            // Example: root "pics", gallery "trip", thumbnail folder "prev", image "a.jpg" give
            // pics\trip\prev\a.jpg.
            get { return _rootFolderName + folderSeperator + _gallery + @"\" + this._ThumbFolderName + "\\" + _PhotoImage; }
        }
        public String PhotoImage
        {

            // Same path without the thumbnail folder, e.g. pics\trip\a.jpg.
            get { return _rootFolderName + folderSeperator + _gallery + @"\" + _PhotoImage; }
        }
    }
}
