/*
 * Checks how SetApi saves its lists and settings as XML and what a fresh instance reads back,
 * including the defaults it builds from nothing. Each test starts in an empty folder, so the
 * constructor's Reload writes the default files that later tests count on. These hold four head
 * lines, three VAT groups at version 1, a product ELMA with barcode 12345 and a Sections.xml with
 * a price of 1.25. Save methods return 0 on success and -1 when they refuse a list or cannot
 * write.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using Settings;
using Xunit;

namespace Settings.Tests
{
    // SetApi keeps its XML files in the current directory and reads them once per instance, so each
    // test works in a folder of its own and drops the single instance to make the next one reload.
    public class SetApiTests : IDisposable
    {
        private readonly string oldDir = Environment.CurrentDirectory;
        private readonly string dir = Path.Combine(Path.GetTempPath(), "SetApiTests_" + Guid.NewGuid().ToString("N"));

        public SetApiTests()
        {
            Directory.CreateDirectory(dir);
            Environment.CurrentDirectory = dir;
            Reload();
        }

        public void Dispose()
        {
            Reload();
            Environment.CurrentDirectory = oldDir;
            Directory.Delete(dir, true);
        }

        private static SetApi Reload()
        {
            // thisIstance is the private static field behind Instance(); setting it to null makes
            // the next Instance() build a new object that reads the files again.
            typeof(SetApi).GetField("thisIstance", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            return SetApi.Instance();
        }

        [Fact]
        public void SavedSectionsAndSettingsAreReadBackFromTheXmlFiles()
        {
            var api = SetApi.Instance();
            var sections = new List<Section> { new Section(1, 2, "MANAV", 4.50m), new Section(9, 1, "FAZLA", 1m) };
            Assert.Equal(0, api.SaveAllSections(sections, 7));
            Assert.Equal(0, api.SetOtherSettings(1200m, 10, 3, true, 2, true, false, true, 25, 5, 12345));

            api = Reload();
            var section = Assert.Single(api.GetAllSections());   // section 9 is past MAX_SECTION_COUNT
            Assert.Equal("MANAV", section.Name);
            Assert.Equal(4.50m, section.Price);
            Assert.Equal(7, api.GetSectionVersion());
            Assert.Equal(1200m, api.GetReceiptLimit());
            Assert.True(api.GetStockControl());
            Assert.Equal(25, api.GetSpecialBarcodeScale());
            Assert.Equal(12345, api.GetSpecialBarcodeCount());
        }

        [Fact]
        public void TheLiveListCanBeEditedAndSavedBack()
        {
            var api = SetApi.Instance();
            // GetAllHeadLines hands out the list the instance holds, which starts with the four
            // default lines; once the added fifth line is saved, a reload counts five.
            var lines = api.GetAllHeadLines();
            lines.Add(new LineInfo(4, "VERGI NO 1234567890"));
            Assert.Equal(0, api.SaveAllHeadLines(lines));

            Assert.Equal(5, Reload().GetAllHeadLines().Count);
        }

        [Fact]
        public void AListOverItsLimitIsRefusedAndTheFileKept()
        {
            var groups = new List<VatGroup>();
            for (int i = 1; i <= 9; i++) groups.Add(new VatGroup(i, 18));
            // Nine VAT groups are over the limit, so the save returns -1 and the three default
            // groups with their version 1 stay on disk.
            Assert.Equal(-1, SetApi.Instance().SaveAllVatgroups(groups, 2));

            var api = Reload();
            Assert.Equal(3, api.GetAllVatgroups().Count);
            Assert.Equal(1, api.GetVatGroupVersion());
        }

        [Fact]
        public void AMissingFileAloneIsRebuiltFromDefaults()
        {
            SetApi.Instance().SaveAllCashiers(new List<Cashier> { new Cashier(5, "AYSE", "5555") });
            // Only Products.xml is removed after the cashiers are saved, so the reload rebuilds
            // that file alone and keeps the single cashier.
            File.Delete("Products.xml");
            var api = Reload();

            Assert.Equal("ELMA", api.SearchProductByBarcode("12345").Name);
            Assert.Equal("AYSE", Assert.Single(api.GetAllCashiers()).Name);
        }

        [Fact]
        public void DetailSaveUpdatesTheGroupInPlaceAndOnDisk()
        {
            // Saving one group through the detail API changes the rate of group 2 and keeps the
            // count at three.
            Assert.Equal(0, SetApi.Instance().GetDetailSetApi().SaveVatGroup(new VatGroup(2, 18)));

            var api = Reload();
            Assert.Equal(3, api.GetAllVatgroups().Count);
            Assert.Equal(18, api.GetAllVatgroups().Find(g => g.VatGrpNo == 2).VatRate);
        }

        [Fact]
        public void DetailSaveOfAHeadLineReplacesTheLineOfThatNumber()
        {
            Assert.Equal(0, SetApi.Instance().GetDetailSetApi().SaveHeadLine(2, "YENI BASLIK"));

            var lines = Reload().GetAllHeadLines();
            Assert.Equal(4, lines.Count);
            Assert.Equal("YENI BASLIK", Assert.Single(lines, l => l.LineNo == 2).LineText);
        }

        [Fact]
        public void ABarcodeFindsItsOwnProductNotALongerOneHoldingIt()
        {
            var api = SetApi.Instance();
            // ELMA's barcode ends in 12345, so a match on part of a barcode would find it; the
            // search must return ARMUT, whose barcode is exactly 12345.
            api.SaveAllProducts(new List<Product> {
                new Product(1, "ELMA", 3, "8690012345", 12.30m, 256m, true),
                new Product(2, "ARMUT", 3, "12345", 9.75m, 100m, true) }, 2);

            Assert.Equal("ARMUT", api.SearchProductByBarcode("12345").Name);
        }

        [Fact]
        public void AProductFileThatCannotBeWrittenIsReported()
        {
            var api = SetApi.Instance();
            File.Delete("Products.xml");
            // A directory with the file's name makes opening the file for writing fail.
            Directory.CreateDirectory("Products.xml");   // the writer cannot open it, even as root

            Assert.Equal(-1, api.SaveAllProducts(new List<Product>(), 2));
        }

        [Fact]
        public void ASettingsFileThatDoesNotLoadIsNotOverwrittenWithDefaults()
        {
            // A comma in the price is not a valid XML decimal, so Sections.xml fails to load on
            // the reload.
            string text = File.ReadAllText("Sections.xml").Replace("<Price>1.25</Price>", "<Price>1,25</Price>");
            File.WriteAllText("Sections.xml", text);

            Reload();

            Assert.Equal(text, File.ReadAllText("Sections.xml"));
        }
    }
}
