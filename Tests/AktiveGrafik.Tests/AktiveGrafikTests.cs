using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Nem_AktiveGrafik.SvgElemente;
using Dormebex.Nem_AktiveGrafik.View;
using Xunit;

public class AktiveGrafikTests
{
    /// <summary>The sample configuration shipped in data/ETC/Config.Net/AktiveGrafik.</summary>
    static string SampleDir()
    {
        DirectoryInfo dir = new DirectoryInfo(Path.GetDirectoryName(typeof(AktiveGrafikTests).Assembly.Location));
        while (!Directory.Exists(Path.Combine(dir.FullName, "data")))
            dir = dir.Parent;
        return Path.Combine(dir.FullName, "data", "ETC", "Config.Net", "AktiveGrafik");
    }

    static AktiveGrafik_UC LoadSample()
    {
        AktiveGrafik_UC uc = new AktiveGrafik_UC();
        uc.LoadKonfigurationFuerAktiveGrafik(Path.Combine(SampleDir(), "GUI_Svg_Config.xml"), SampleDir());
        uc.InitialisierenAktiveGrafik();
        return uc;
    }

    static void Raise(Control c, string method, EventArgs e)
    {
        c.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { e });
    }

    [Fact]
    public void LoadingTheConfigurationGroupsEachDrawingsElementsById()
    {
        AktiveGrafik_UC uc = LoadSample();

        Assert.Equal(2, uc.GrafikArrayCount());
        Assert.Equal("Ansicht", uc.InitName);
        Assert.True(uc.KontextMenuAktiv);
        AG_Zeichnung ansicht = uc.nteZeichnungenInFeld(0);
        Assert.Equal(new[] { "S_Breite", "S_Hoehe", "S_Oeffnung" },
            ansicht.AG_BaseArray.OfType<GroupObject>().Select(g => g.Mlname).ToArray());
        GroupObject breite = ansicht.AG_BaseArray.OfType<GroupObject>().First();
        Assert.Equal(3, breite.GroupObjectArray.OfType<Line>().Count());
        Assert.True(breite.HtGroupObjectArray.ContainsKey("T_Breite"));
        Assert.Contains(ansicht.AG_BaseArray.OfType<Text>(), t => t.AktText == "Wandtafel");
    }

    [Fact]
    public void AClickOnAGroupRaisesItsEventsAndTheEnteredValueComesBack()
    {
        AktiveGrafik_UC uc = LoadSample();
        List<string> events = new List<string>();
        uc.InfoIfExistGroupObject += name => true;
        uc.GroupObjectIsClicked += name => { events.Add("clicked " + name); return 0; };
        uc.WertFuerGroupObject += (ref string name) => "2400";
        string entered = null;
        uc.GroupObjectEditBoxSchliesen += (ref string wert) => entered = wert;

        using (Form form = new Form { ClientSize = new Size(400, 300) })
        {
            uc.Dock = DockStyle.Fill;
            form.Controls.Add(uc);
            form.Show();
            uc.DrawPictureInGraphic("Ansicht", "");
            Application.DoEvents();

            // the screen point of the middle of the width's dimension line
            AktG_View view = uc.AgView;
            GroupObject breite = view.Document.GetBaseArray().OfType<GroupObject>().First(g => g.Mlname == "S_Breite");
            Line line = breite.GroupObjectArray.OfType<Line>().First();
            float zoom = view.Zoom * view.InitZoom;
            Point[] p = { new Point((int)((line.StartPoint.X + line.EndPoint.X) / 2 * zoom), (int)(line.StartPoint.Y * zoom)) };
            Graphics g = view.CreateGraphics();
            view.PrepareWindow(ref g);
            g.Transform.TransformPoints(p);
            g.Dispose();
            Raise(view, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, p[0].X, p[0].Y, 0));
            Raise(view, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, p[0].X, p[0].Y, 0));

            Assert.Equal(new[] { "clicked S_Breite" }, events);
            Assert.True(uc.IsEditing);
            TextBox box = view.Controls.OfType<TextBox>().Single();
            Assert.Equal("2400", box.Text);
            box.Text = "2500";
            Raise(box, "OnKeyDown", new KeyEventArgs(Keys.Enter));
            Assert.Equal("2500", entered);
            Assert.False(uc.IsEditing);

            Assert.Equal(0, uc.UpdateTextInActiveGraphic("Ansicht", "T_Breite", entered, "S_Breite"));
            breite = view.Document.GetBaseArray().OfType<GroupObject>().First(g => g.Mlname == "S_Breite");
            Assert.Equal("b = 2500", breite.GroupObjectArray.OfType<Text>().Single().AktText);
        }
    }

    [Fact]
    public void TheReaderTurnsSvgShapesIntoModelObjects()
    {
        string file = Path.GetTempFileName();
        File.WriteAllText(file,
            "<svg xmlns='http://www.w3.org/2000/svg'><g id='S_A' stroke='black' transform='translate(10 0)'>" +
            "<line x1='0' y1='0' x2='10' y2='20'/><path d='M0 0 h10 a5 5 0 0 1 0 10 z' fill='none'/></g>" +
            "<circle cx='5' cy='5' r='2'/><text id='T1' x='1' y='2'>Hallo</text></svg>");
        BaseArray objects = new BaseArray();
        Hashtable ids = new Hashtable();

        Assert.Equal(0, new SVGTransfomElement().SVGDokumentInBaseArray(file, ref objects, ref ids));
        File.Delete(file);

        Line line = (Line)objects[0];
        Assert.Equal("S_A", line.IDstring);
        Assert.Equal(new Point(100, 0), line.StartPoint);
        Assert.Equal(new Point(200, -200), line.EndPoint);
        Polyline path = (Polyline)objects[1];
        Assert.True(path.Closed && path.PointArray.Count > 4);
        Assert.Equal(20, ((Circle)objects[2]).Radius);
        Assert.Equal(3, ids["T1"]);
        Assert.Equal("Hallo", ((Text)objects[3]).AktText);
    }

    [Fact]
    public void TheReaderRefusesAMissingFileAndReportsAnUnreadableOne()
    {
        BaseArray objects = new BaseArray();
        Hashtable ids = new Hashtable();
        SVGTransfomElement reader = new SVGTransfomElement();

        Assert.Throws<SVGFileOpenFailure>(() => reader.SVGDokumentInBaseArray(Path.Combine(SampleDir(), "fehlt.svg"), ref objects, ref ids));

        string file = Path.GetTempFileName();
        File.WriteAllText(file, "<svg><line");
        Assert.Equal(1, reader.SVGDokumentInBaseArray(file, ref objects, ref ids));
        File.Delete(file);
        Assert.Empty(objects);
    }

    [Fact]
    public void CommentsInTheConfigurationAreSkippedAndAnotherDrawingFollowsOneWithAnAlias()
    {
        string file = Path.GetTempFileName();
        File.WriteAllText(file,
            "<configuration><!-- Grafik --><AktiveGrafik initname='Ansicht' initddname='' kontextmenu='1'><!-- Zeichnungen -->" +
            "<Zeichnung idname='Ansicht' aliasidname='Bild' idstring='S' filename='Ansicht.svg' text='Ansicht' />" +
            "<Zeichnung idname='Schnitt' idstring='S' filename='Schnitt.svg' text='Schnitt' /></AktiveGrafik></configuration>");
        AktiveGrafik_UC uc = new AktiveGrafik_UC();
        uc.LoadKonfigurationFuerAktiveGrafik(file, SampleDir());
        File.Delete(file);
        uc.InitialisierenAktiveGrafik();
        Assert.Equal(2, uc.GrafikArrayCount());

        uc.DrawPictureInGraphic("Ansicht", "");
        Assert.Equal("Ansicht", uc.AktiveName);
        uc.DrawPictureInGraphic("Schnitt", "");
        Assert.Equal("Schnitt", uc.AktiveName);
    }
}
