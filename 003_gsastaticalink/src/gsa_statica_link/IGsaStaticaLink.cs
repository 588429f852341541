using IdeaStatiCa.Plugin;
using System;
using System.Collections.Generic;

namespace gsa_statica_link
{
    /// <summary>
    /// Disposable because it holds an open analysis model; close it before disposing.
    /// </summary>
    public interface IGSAStaticaLink : IDisposable
    {
        /// <summary>
        /// Export the model for given nodeIds
        /// </summary>
        /// <param name="nodeIds"></param>
        void Export(int[] nodeIds, string combinationCaseName, double tolerance);

        /// <summary>
        /// Open Ids IOM file
        /// </summary>
        void OpenIOMFile();
        /// <summary>
        /// Collects messages during export instead of throwing.
        /// </summary>
        List<String> Warnings { get; }

        void OpenGSAModel();
        void CloseGSAModel();
    }

    public interface IGSAStaticaLinkFactory
    {
        /// <summary>
        /// Paths are passed in here and not on each call; progress text goes to the reporter.
        /// </summary>
        IGSAStaticaLink CreateInstance(string gsaProjectPath, string iomFilePath, string iomResultFilePath, IProgress<string> progressReporter);
    }
}
