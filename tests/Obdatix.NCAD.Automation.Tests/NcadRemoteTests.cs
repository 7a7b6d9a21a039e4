using System;
using System.IO;
using Obdatix.NCAD.Automation;
using Xunit;

namespace Obdatix.NCAD.Automation.Tests
{
    /// <summary>
    /// Drives the NCAD stand-in (stubs/NCAD, NCAD.exe beside the tests) through NcadRemote.
    /// </summary>
    public class NcadRemoteTests : IDisposable
    {
        private static readonly string NcadPath = Path.GetDirectoryName(new Uri(typeof(NcadRemoteTests).Assembly.CodeBase).LocalPath);
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "ncad-tests-" + Guid.NewGuid().ToString("N"));
        private readonly NcadRemote _remote = new NcadRemote();

        public NcadRemoteTests()
        {
            Directory.CreateDirectory(_dir);
        }

        public void Dispose()
        {
            if (_remote.IsRunning) _remote.ExitApplication(ExitMode.Standard);
            _remote.Dispose();
            Directory.Delete(_dir, true);
        }

        private string WriteFile(string name, string content)
        {
            string path = Path.Combine(_dir, name);
            File.WriteAllText(path, content);
            return path;
        }

        private void StartNcad()
        {
            Assert.True(_remote.Start(NcadPath, _dir, true), _remote.LastErrorText);
            Assert.True(_remote.StartRemote(), _remote.LastErrorText);
        }

        [Fact]
        public void OpenAndSaveDocument()
        {
            string file = WriteFile("part.fmc", "part 600 x 400");
            StartNcad();

            Document doc = _remote.OpenDocument2(file);
            Assert.NotNull(doc);
            Assert.Equal(file, doc.Filepath);
            Assert.Same(doc, _remote.GetDocumentByDocId(doc.DocId));

            File.Delete(file);
            Assert.True(doc.Save(), _remote.LastErrorText);
            Assert.Equal("part 600 x 400", File.ReadAllText(file));
        }

        [Fact]
        public void SaveAsRenamesDocumentAndKeepsItsInitialName()
        {
            string file = WriteFile("part.fmc", "part 600 x 400");
            string newFile = Path.Combine(_dir, "copy.fmc");
            StartNcad();
            string renamedTo = null;
            _remote.FileRenamed += (oldName, newName) => renamedTo = newName;
            Document doc = _remote.OpenDocument2(file);

            Assert.True(doc.SaveAs(newFile), _remote.LastErrorText);
            Assert.Equal("part 600 x 400", File.ReadAllText(newFile));
            Assert.Equal(newFile, renamedTo);
            Assert.Equal(newFile, doc.Filepath);
            Assert.Equal(file, doc.InitialFilepath);
            Assert.Same(doc, _remote.GetDocumentByName(file));
            Assert.Null(_remote.GetDocumentByName(file, FindOptions.Current));

            Assert.False(doc.SaveAs(newFile));
            Assert.Equal(NcadRemoteErrors.SourceAndDestfileAreTheSame, _remote.LastErrorCode);
        }

        [Fact]
        public void CommandsFailWhenNcadIsNotRunning()
        {
            string file = WriteFile("part.fmc", "part");
            Assert.False(_remote.IsRunning);
            Assert.Null(_remote.OpenDocument(file));
            Assert.Equal(NcadRemoteErrors.NcadNotPresent, _remote.LastErrorCode);

            Assert.False(_remote.Start(Path.Combine(_dir, "nowhere"), _dir, true));
            Assert.Equal(NcadRemoteErrors.FileNotFound, _remote.LastErrorCode);

            StartNcad();
            Document doc = _remote.OpenDocument(file);
            Assert.True(_remote.ExitApplication(ExitMode.Standard), _remote.LastErrorText);
            Assert.False(_remote.IsRunning);
            Assert.False(doc.IsLoaded);
            Assert.False(_remote.StartRemote());
            Assert.Equal(NcadRemoteErrors.NcadNotPresent, _remote.LastErrorCode);
        }

        [Fact]
        public void CommandsFailWithoutDocument()
        {
            string file = WriteFile("part.fmc", "part");
            StartNcad();

            Assert.Null(_remote.OpenDocument2(Path.Combine(_dir, "missing.fmc")));
            Assert.Equal(NcadRemoteErrors.FileNotFound, _remote.LastErrorCode);

            string closed = null;
            _remote.FileClosed += name => closed = name;
            Document doc = _remote.OpenDocument2(file);
            Assert.True(doc.Close(FileCloseMode.NoSave), _remote.LastErrorText);
            Assert.Equal(file, closed);
            Assert.False(doc.IsLoaded);
            Assert.Equal(0, _remote.DocumentCount);
            Assert.False(doc.Save());
            Assert.Null(_remote.GetDocumentByName(file));
            Assert.Equal(NcadRemoteErrors.NotFound, _remote.LastErrorCode);
        }
    }
}
