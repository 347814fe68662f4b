using System;
using System.IO;
using System.Data;
using System.Drawing;
using Imaging = System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Xml;
using System.Collections;

namespace ImgGallery
{
    /// <summary>
    /// Web gallery classes
    /// </summary>
    public class Gallery
    {
        private static readonly String fileSeperator = Path.DirectorySeparatorChar.ToString();                                              //folowwing the date sectioning rule :   <root path>\<folder name>\<date(s)>(" - " separateds)    
        private String _filePath = String.Empty;                                                //<root path>     
        private String _rootFolderName = String.Empty;                                          //<folder name>
        private String _rootFolderPath = String.Empty;                                          //<root path>\<folder name>
        private String _previewFolderName = "prev";                                             //prev
        private String _galleryDefinition = String.Empty;                                       //xml file for galleries
        
        /// <summary>
        /// a helper class
        /// </summary>
        /// <param name="filePath"><root path></param>
        /// <param name="rootFolderName"><folder name></param>
        /// <param name="galleryDefinition">xml file for galleries</param>
        public Gallery(String filePath, String rootFolderName, String galleryDefinition)
        {
            _filePath = filePath;
            _rootFolderName = rootFolderName;
            _rootFolderPath = filePath + fileSeperator + rootFolderName;//filePat\rootFolderName
            _galleryDefinition = galleryDefinition;
        }

        /// <summary>
        /// get Galleries
        /// </summary>
        /// <returns>a DS of the Galleries</returns>
        public DataSet getGalleries()
        {
            //Get the list of galleries from the xml file.
            XmlDataDocument xmlDataDoc = new XmlDataDocument();
            xmlDataDoc.DataSet.ReadXml(_galleryDefinition);
            return xmlDataDoc.DataSet;
        }

        /// <summary>
        /// contains the gallery folders that are not yet listed in the galleries DS
        /// </summary>
        /// <param name="datGalleries">the known galleries</param>
        /// <returns>a table of the unused folders</returns>
        public DataTable getPotentialGalleries(DataSet datGalleries)
        {
            // Check which directories are there and that don't already appear in the DS.
            DataTable potentialGalleries = new DataTable("unUsedFolders");
            DataColumn myDataColumn = new DataColumn("folder", Type.GetType("System.String"));
            potentialGalleries.Columns.Add(myDataColumn);
            String Dir = _rootFolderPath + fileSeperator;// c:\inetPub\wwwroot\rootFolderName
            DirectoryInfo DirInfo = new DirectoryInfo(Dir);
            //get the child dirs
            DirectoryInfo[] subdirectoryEntries = DirInfo.GetDirectories();
            
            // Loop through each folder in the directory looking it up in the galleries.
            // If it is not found, add it to the datatable of unused folders
            foreach (DirectoryInfo subdirectory in subdirectoryEntries)
            {
                DataView myView= new DataView(datGalleries.Tables[0]);
                myView.Sort="folder";
                int foundRows =myView.Find(subdirectory.Name)   ;

                if(foundRows<0)
                {
                    DataRow aNewRow = potentialGalleries.NewRow();
                    aNewRow["folder"] = subdirectory.Name;
                    potentialGalleries.Rows.Add(aNewRow);
                }
            }
            potentialGalleries.AcceptChanges();
            return potentialGalleries;
        }

        public ArrayList getThumbs(String galleryName)
        {
            this.generateThumbs(galleryName);
           
            DirectoryInfo DirInfo = new DirectoryInfo(_rootFolderPath + fileSeperator + galleryName + fileSeperator + _previewFolderName + fileSeperator);
            FileSystemInfo[] files = DirInfo.GetFileSystemInfos("*.jp*");
            ArrayList photoThumbs = new ArrayList(files.Length);
            foreach (FileSystemInfo filePath in files)
            {
                photoThumbs.Add(new Photo(filePath.Name, galleryName , _rootFolderName, _previewFolderName));
            }
            return photoThumbs;
        }


        #region other helpers


        public bool galleyExists(String galleryFolder)
        {
            return Directory.Exists(this._rootFolderPath + fileSeperator + galleryFolder + fileSeperator)
                && isGalleryPath(galleryFolder);
        }

        /// <summary>
        /// tells whether a gallery name resolves to a folder inside the root folder
        /// </summary>
        /// <param name="galleryName">Gallery name</param>
        private bool isGalleryPath(String galleryName)
        {
            String root = Path.GetFullPath(this._rootFolderPath + fileSeperator);
            String folder = Path.GetFullPath(this._rootFolderPath + fileSeperator + galleryName + fileSeperator);
            return folder.StartsWith(root, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// this method generates the thumbnails of a gallery, unless a preview folder exists in the root folder. 
        /// It scans the gallery folder for JPEGs, 
        /// so new JPEGs uploaded to a gallery get a thumbnail when the gallery is loaded.
        /// </summary>
        /// <param name="galleryName">Gallery name</param>
        public void generateThumbs(String galleryName)
        {
            if (!isGalleryPath(galleryName))
            {
                throw new ArgumentException("The gallery is not inside the root folder.", "galleryName");
            }

            if (!Directory.Exists(this._rootFolderPath + fileSeperator + this._previewFolderName))
            {
                Directory.CreateDirectory(this._rootFolderPath + fileSeperator + galleryName + fileSeperator + this._previewFolderName);
                string sourceFolder = _rootFolderPath + fileSeperator + galleryName + fileSeperator;
                DirectoryInfo DirInfo = new DirectoryInfo(sourceFolder);
                FileSystemInfo[] orgFiles = DirInfo.GetFileSystemInfos("*.jp*");
                foreach (FileSystemInfo filePath in orgFiles)
                {
                    GenerateThumbNail(
                        sourceFolder
                        , filePath.Name
                        , this._previewFolderName
                        , filePath.Name);
                }
            }
        }

        /// <summary>
        ///  This function is used to generate thumb nails of actual files 
        /// </summary>
        /// <param name="sPhysicalPath">Original File Physical Path with out file name</param>
        /// <param name="sOrgFileName">Orginal File Name </param>
        /// <param name="sThumbNailFileName">Thumb nail file Name to be saved</param>
        public void GenerateThumbNail(String sPhysicalPath, String sOrgFileName, String thumbFolderName, String sThumbNailFileName)
        {
            decreasePictureSize(92, sPhysicalPath, sOrgFileName, thumbFolderName, sThumbNailFileName, sPhysicalPath);
        }


        public void saveGallery(DataSet Galleries)
        {
            //image gallery xml file
            Galleries.WriteXml(_galleryDefinition);
        }
        
        /// <summary>
        /// saves a JPEG copy of a picture scaled so that its longer side is the given size
        /// </summary>
        /// <param name="size">length of the longer side</param>
        /// <param name="sSourcePhysicalPath">Original File Physical Path with out file name</param>
        /// <param name="sOrgFileName">Orginal File Name</param>
        /// <param name="thumbFolderName">folder of the scaled picture</param>
        /// <param name="sThumbNailFileName">File Name of the scaled picture</param>
        /// <param name="sDestinationPhysicalPath">Physical Path that holds the folder of the scaled picture</param>
        public void decreasePictureSize(int size, String sSourcePhysicalPath, String sOrgFileName, String thumbFolderName, String sThumbNailFileName, String sDestinationPhysicalPath)
        {


            // Thumbnail format
            Imaging.ImageFormat _imageFormat;
            _imageFormat = Imaging.ImageFormat.Jpeg;

            // Create an image instance using the specified file thro' System.Drawing.Image class
            System.Drawing.Image photoImg = System.Drawing.Image.FromFile(sSourcePhysicalPath + fileSeperator + sOrgFileName);

            // Thumbnail diamentoins
            int iThumbWidth = 0;
            int iThumbHeight = 0;



            if (photoImg.Height > photoImg.Width)
            {
                iThumbHeight = size;
                iThumbWidth = Convert.ToInt16(iThumbHeight * photoImg.Width / photoImg.Height);
            }
            else
            {
                iThumbWidth = size;
                iThumbHeight = Convert.ToInt16(iThumbWidth * photoImg.Height / photoImg.Width);
            }


            // To hold the thumb diamentions
            Size szThumb = new Size(iThumbWidth, iThumbHeight);

            //Create a new blank image 
            System.Drawing.Image newImg;
            newImg = new Bitmap(szThumb.Width, szThumb.Height);

            // Copies the specified portion of the image at the specified location. 
            Graphics grNewImage = System.Drawing.Graphics.FromImage(newImg);
            grNewImage.CompositingQuality = CompositingQuality.HighQuality;
            grNewImage.SmoothingMode = SmoothingMode.HighQuality;
            grNewImage.InterpolationMode = InterpolationMode.HighQualityBicubic;


            // This method overwrites attribute settings for the destination rectangle.
            Rectangle rectNewImageDimension = new Rectangle(0, 0, szThumb.Width, szThumb.Height);
            grNewImage.DrawImage(photoImg, rectNewImageDimension);

            //physical path + image file name.
            newImg.Save(sDestinationPhysicalPath + fileSeperator + thumbFolderName + fileSeperator + sThumbNailFileName, _imageFormat);

            /* Clean up */
            grNewImage.Dispose();
            newImg.Dispose();
            photoImg.Dispose();
        }
        #endregion


    }


}
