/*
 * Tests ImgGallery.Gallery against a temp folder holding galleries.xml, which lists only g1, and
 * the picture folders g1 and g2, where g1 holds a wide, a tall and a grayscale JPEG. One test
 * checks that g2 is offered as a new gallery, that thumbnails are written to g1/prev, and that
 * saving the list with g2 added leaves nothing new to offer. The other checks that a folder name
 * climbing out of pics is refused.
 */
using System;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using ImgGallery;
using Xunit;

public class GalleryTests : IDisposable
{
    /// <summary>
    /// xUnit builds a new instance for each test, so each test gets its own folder, which Dispose
    /// deletes.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "gallery" + Guid.NewGuid().ToString("N"));
    readonly string xml;

    public GalleryTests()
    {
        Directory.CreateDirectory(Path.Combine(dir, "pics", "g1"));
        Directory.CreateDirectory(Path.Combine(dir, "pics", "g2"));
        // The wide image is 200×100 and the tall one 50×100, so thumbnails that keep the aspect
        // ratio with the longer side at 92 come out as 92×46 and 46×92.
        using (var wide = new Bitmap(200, 100)) wide.Save(Path.Combine(dir, "pics", "g1", "wide.jpg"), ImageFormat.Jpeg);
        using (var tall = new Bitmap(50, 100)) tall.Save(Path.Combine(dir, "pics", "g1", "tall.jpg"), ImageFormat.Jpeg);
        // a grayscale JPEG loads with an indexed pixel format
        File.Copy(Path.Combine(Path.GetDirectoryName(typeof(GalleryTests).Assembly.Location), "gray.jpg"), Path.Combine(dir, "pics", "g1", "gray.jpg"));
        xml = Path.Combine(dir, "galleries.xml");
        File.WriteAllText(xml, "<galleries><gallery><folder>g1</folder></gallery></galleries>");
    }

    public void Dispose() { Directory.Delete(dir, true); }

    [Fact]
    public void ListsNewFoldersMakesThumbsAndSavesTheList()
    {
        var gallery = new Gallery(dir, "pics", xml);
        DataSet galleries = gallery.getGalleries();
        DataTable unused = gallery.getPotentialGalleries(galleries);
        Assert.Equal(new[] { "g2" }, new[] { (string)unused.Rows[0]["folder"] });
        Assert.Single(unused.Rows);

        var thumbs = gallery.getThumbs("g1");
        Assert.Equal(3, thumbs.Count);
        // The expected thumb path uses backslashes whatever the platform.
        Assert.Contains(thumbs.ToArray(), p => ((Photo)p).PhotoThumb == @"pics\g1\prev\wide.jpg");
        using (var wide = Image.FromFile(Path.Combine(dir, "pics", "g1", "prev", "wide.jpg")))
            Assert.Equal(new Size(92, 46), wide.Size);
        using (var tall = Image.FromFile(Path.Combine(dir, "pics", "g1", "prev", "tall.jpg")))
            Assert.Equal(new Size(46, 92), tall.Size);
        using (var gray = Image.FromFile(Path.Combine(dir, "pics", "g1", "prev", "gray.jpg")))
            Assert.Equal(new Size(92, 61), gray.Size);

        galleries.Tables[0].Rows.Add("g2");
        gallery.saveGallery(galleries);
        Assert.Empty(new Gallery(dir, "pics", xml).getPotentialGalleries(gallery.getGalleries()).Rows);
    }

    [Fact]
    public void RefusesAGalleryOutsideTheRoot()
    {
        Directory.CreateDirectory(Path.Combine(dir, "outside"));
        var gallery = new Gallery(dir, "pics", xml);
        Assert.True(gallery.galleyExists("g1"));
        Assert.False(gallery.galleyExists(".." + Path.DirectorySeparatorChar + "outside"));
        // For a path that leaves pics, galleyExists returns false even though the folder exists,
        // while generateThumbs throws ArgumentException.
        Assert.Throws<ArgumentException>(() => gallery.generateThumbs(".." + Path.DirectorySeparatorChar + "outside"));
    }
}
