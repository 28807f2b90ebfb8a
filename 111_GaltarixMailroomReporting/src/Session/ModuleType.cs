/*
 * Names the kinds of reporting modules, starting with an undefined value.
 */
namespace Galtarix.Mailroom.Reporting.Session
{
    enum ModuleType { NotDefined, Server, DocumentReview, Correction, Validation, Verification, KBLearningServer }
}
