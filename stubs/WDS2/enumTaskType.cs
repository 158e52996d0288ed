// Stand-in for WDS2.Core.enumTaskType, not the vendor's library. The values are those the program
// passes for the same log entry elsewhere (log type 0, icon 1; DalroNor.LinkLabels.vb's log of a changed user).
namespace WDS2.Core
{
    public enum enumTaskType { LogCreation = 0, Note = 1 }
}
